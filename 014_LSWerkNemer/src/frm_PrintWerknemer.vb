Imports C1.C1Preview
Imports C1.C1Report
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' frm_PrintWerknemer builds one C1PrintDocument in Load and shows it in cpp_PrintPreview; the
''' toolbar buttons then print, export or mail that same document. Which content Load builds depends
''' on PrintOnderdeel and PrintGegevens, which the caller sets. Every method sets
''' GeneralFunctions.Fase and ErBnaam before its steps. On any exception it sets ErModule and calls
''' ErPres, so the values written last before a failure are still in those shared fields when ErPres
''' runs.
''' </summary>
Public Class frm_PrintWerknemer
    Inherits Form


#Region "vars"
    ''' <summary>
    ''' The one document that every output path uses. Load fills it, and cmd_Print_Click,
    ''' cmd_Setup_Click, cmd_PDF_Click and cmd_Email_Click only pass it on, so nothing is rebuilt
    ''' after Load and any change to the content must happen before cpp_PrintPreview.Document is
    ''' assigned.
    ''' </summary>
    Private report As C1PrintDocument = New C1PrintDocument          'report
    ''' <summary>
    ''' Helper that does all the layout work. Margins, headers, text items, tables, cells, empty
    ''' lines, page breaks and frames are all added to report through it, driven by the
    ''' ReportLayOutItems settings passed with each call.
    ''' </summary>
    Private rptFunctions As ReportFunctions = New ReportFunctions
    ''' <summary>
    ''' Set through PrintGegevens before the form loads. It supplies naamWn and the values that
    ''' PrintStamGegevens prints from stamKaartData (dienstVerband, caoCode, lkv and others); most
    ''' other printed values come straight from the shared Emp and WG arrays.
    ''' </summary>
    Private stamKaartData As StamKaartGegevens
    ''' <summary>
    ''' True between a Ctrl key-down and its key-up. frm_PrintWerknemer_MouseWheel reads it, so the
    ''' wheel zooms only while Ctrl is held.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' The chosen layout. Load reads it once to decide which content to build.
    ''' </summary>
    Private currentOnderdeel As Onderdeel
#End Region


#Region "Enums and Properties"
    ''' <summary>
    ''' Load handles PrintStamKaartgegevens and PrintMeldingSocialeVerz itself. The Gak and Pien
    ''' layouts are reached through the answer asked for in MeldingSocialeVerzPrintActions; passing
    ''' either of those two values to PrintOnderdeel leaves the document empty.
    ''' </summary>
    Public Enum Onderdeel
        PrintStamKaartgegevens
        PrintMeldingSocialeVerz
        PrintMeldingGakForm
        PrintMeldingPienForm
    End Enum

    ''' <summary>
    ''' Write-only input. It must be set before the form is shown, because Load builds the whole
    ''' document at once and reads stamKaartData at that moment.
    ''' </summary>
    Public WriteOnly Property PrintGegevens As StamKaartGegevens
        Set(value As StamKaartGegevens)
            stamKaartData = value
        End Set
    End Property

    ''' <summary>
    ''' Must also be set before the form is shown. The enum's default value 0 is
    ''' PrintStamKaartgegevens, so a form whose property was never set prints the master card.
    ''' </summary>
    Public WriteOnly Property PrintOnderdeel As Onderdeel
        Set(value As Onderdeel)
            currentOnderdeel = value
        End Set
    End Property
#End Region


#Region "Events"
    ''' <summary>
    ''' Exit button. It sets the quitting flag before calling QuitApplication, so that whenever
    ''' FormClosing runs for this form it takes the branch that writes user settings rather than the
    ''' one that shows frm_WerkNemer again.
    ''' </summary>
    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click                                 'exit
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            ' This must come before QuitApplication, because FormClosing reads the flag to choose
            ' its branch.
            WerknemerGeneral.quitingApplication = True                              'gebruiker bezig met afsluiten applicatie
            GeneralFunctions.QuitApplication()                                      'afsluiten programma
        Catch ex As Exception
            ' Each Catch in this class names the form and the method in ErModule before calling
            ' ErPres, so the report identifies the failing method.
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmdX_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Back button. It only closes the form; quitingApplication is not set here, so FormClosing
    ''' makes frm_WerkNemer visible again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click                           'terug-knop
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Terug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs both for exit and for back. It stores the form position through SetReportPosition, the
    ''' counterpart of GetReportPosition in Load, and then branches on
    ''' WerknemerGeneral.quitingApplication.
    ''' </summary>
    Private Sub frm_PrintWerknemer_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandspri
            GeneralFunctions.SetReportPosition(Me)
            If WerknemerGeneral.quitingApplication Then                             'applicatie wordt verlaten
                ' Only when multiUser holds exactly this string are the last-opened employer and
                ' employee, their sort orders and the start-screen setting copied from
                ' instellingen into gebruiker. In every other case gebruiker is written as it
                ' stands.
                If instellingen.multiUser = "199959" Then
                    gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                    gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                    gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                    gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                    gebruiker.startschermInstelling = instellingen.StartSchermInstelling
                End If
                ' Runs whether or not the multiUser test passed, and after any copying, so the
                ' copied values are included in what is written.
                instellingen.WriteFile(gebruiker)                                   'gebruikers-instellingen
            Else                                                                    'applicatie wordt nog gebruikt
                ' Looks up the open form by name. If frm_WerkNemer is no longer open, the indexer
                ' returns Nothing, setting Visible throws, and the Catch reports the error.
                Application.OpenForms("frm_WerkNemer").Visible = True               'breng frm_WerkNemer op de voorgronnd
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works only because KeyPreview is set True in the designer, which sends keys to the form
    ''' before the preview control. Keys not listed here pass through untouched.
    ''' </summary>
    Private Sub frm_PrintWerknemer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint
            ' Enter becomes Tab through SendKeys and the Enter itself is suppressed, so pressing
            ' Enter moves the focus instead of clicking a focused button.
            If e.KeyCode = Keys.Enter Then                                          'verwerk als tab
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf (e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1) Then                'F1 of F2 => Help
                Help.ShowHelp(Me, "https://help.example/html/helpdesk/Werknemer.htm")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then                                 'ctrl-toets ingedrukt
                CtrlIsIn = True                                                     'vast houden totdat key up
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then                                   'page down
                ' One page is taken as 113 single scroll steps of the preview pane, done in a loop
                ' because the pane scrolls by repeated DoScrollDown calls.
                For CtrlL As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then                                     'page up
                For CtrlL As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then                                        'plus-toets
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then                                   'min-toets
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the flag on key-up ends Ctrl+wheel zooming. Any key other than Ctrl leaves the flag
    ''' as it is.
    ''' </summary>
    Private Sub frm_PrintWerknemer_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole document in one pass. It sets up the preview buttons and restores the saved
    ''' position, sets the page to A4 portrait, colours the buttons from the menu settings string,
    ''' makes the preview parts white, applies margins from the default layout items, adds the
    ''' content for currentOnderdeel, and only then hands report to the preview control. An
    ''' exception at any step skips all the steps after it.
    ''' </summary>
    Private Sub frm_PrintWerknemer_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim reportItems As ReportLayOutItems
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint
            ' Done first so the preview's own toolbar is configured before any content work
            ' starts.
            rptFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GeneralFunctions.GetReportPosition(Me)
            GeneralFunctions.Fase = 711                                             'default printer aanzetten op zowat alle windows-versies (doe dit in fase 5)
            report.DocumentInfo.Title = "LogiSal "                                  'report initialiseren
            report.DocumentInfo.Subject = "Werknemer  "                             'report initialiseren
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, PageScalingEnum)
            ' The page size and orientation are fixed before any content is added, so every
            ' absolute position used by the form layouts below refers to an A4 portrait page.
            report.PageLayout.PageSettings.Landscape = False                        'portrait
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4        'a4

            GeneralFunctions.Fase = 3                                               'default pagina-instellingen zetten
            GeneralFunctions.Fase = 123
            Dim knoppen As String
            Dim nummer As Int32 = 0
            Dim x As Int32
            Dim y As Int32
            ' knoppen is a settings string containing markers such as "/KNO" and "/EMP", each
            ' followed by a number that ends at the next "/".
            knoppen = instellingen.KnoppenHoofdmenu

            ' InStr counts from 1 while Substring counts from 0, so adding 3 to the 1-based start
            ' of "/KNO" gives the 0-based index just past the marker. Example: for "/KNO255/..."
            ' InStr gives 1, so x = 4; the next "/" is at 1-based position 8, and Substring(4, 8 -
            ' 4 - 1 = 3) yields "255".
            x = InStr(knoppen, "/KNO") + 3          'eerste knop
            y = InStr(x + 1, knoppen, "/")                                              'volgende /
            nummer = GeneralFunctions.ConvertToInt32(knoppen.Substring(x, y - x - 1))   'bewaar knop-nummer
            ' When the "/KNO" entry holds 123456, the number after "/EMP" is used instead, parsed
            ' in the same way.
            If nummer = 123456 Then
                x = InStr(knoppen, "/EMP") + 3
                y = InStr(x + 1, knoppen, "/")                                              'volgende /
                nummer = GeneralFunctions.ConvertToInt32(knoppen.Substring(x, y - x - 1))   'bewaar knop-nummer
            End If

            ' The number is read as an OLE colour, whose low byte is red, then green, then blue;
            ' for example 255 gives pure red. All six buttons get the same colour, replacing the
            ' DarkBlue set in the designer.
            cmd_Print.BackColor = ColorTranslator.FromOle(nummer)
            cmd_Setup.BackColor = ColorTranslator.FromOle(nummer)
            cmd_PDF.BackColor = ColorTranslator.FromOle(nummer)
            cmd_Email.BackColor = ColorTranslator.FromOle(nummer)
            cmd_Terug.BackColor = ColorTranslator.FromOle(nummer)
            cmd_Einde.BackColor = ColorTranslator.FromOle(nummer)

            GeneralFunctions.Fase = 129
            'Set Printpreview background to white
            BackColor = Color.White

            ' Each panel, view and toolbar strip of the preview control gets its own white
            ' background, in addition to the form's BackColor set above.
            cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            cpp_PrintPreview.PreviewPane.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ContentPanel.BackColor = Color.White


            GeneralFunctions.Fase = 4                                               'initialiseer standaard report-items
            ' reportItems carries the running layout state: font, positions and table settings.
            ' Every AddText or AddTable call uses its current values, so each property set before
            ' a call also applies to all later calls until it is changed again.
            reportItems = rptFunctions.GetReportDefaultItems
            ' Margins are applied once, from the default items, before any content is added.
            rptFunctions.SetReportMargins(report, reportItems)                   'zet marges


            ' Sets the window caption, with AP(33) appended as it stands, and then builds the
            ' matching content.
            Select Case currentOnderdeel
                Case Onderdeel.PrintStamKaartgegevens
                    Me.Text = "Printen Stamkaart " & AP(33) & "."
                    StamKaartPrintActions(reportItems)

                Case Onderdeel.PrintMeldingSocialeVerz
                    Me.Text = "Printen Melding Sociale Verzekering " & AP(33) & "."
                    MeldingSocialeVerzPrintActions(reportItems)
                ' For the other two enum values nothing is added, so the preview shows an empty
                ' document.
                Case Else
                    'Onderdeel Print Gak en Onderdeel Print Pien
            End Select

            ' Assigned only after all content is in report, so the preview receives the finished
            ' document.
            cpp_PrintPreview.Document = report                                      'laatste bladzijde van preview view
            cpp_PrintPreview.PreviewPane.Focus()                                    'print preview focus gevern
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zooms one step per MouseWheel event, and only while CtrlIsIn is True. A negative Delta zooms
    ''' out; any other Delta zooms in.
    ''' </summary>
    Private Sub frm_PrintWerknemer_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprin
            If CtrlIsIn Then
                If e.Delta < 0 Then                                                 'zoom-out
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else                                                                'zoom-in
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_MouseWheel"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_PrintWerknemer_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint
            ' The preview control is resized to fit the form after every resize.
            rptFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_Resize"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region


#Region "Filling the report"
    ''' <summary>
    ''' Builds the master card. Page one holds a header block with the print time, the employer and
    ''' the employee, followed by the field grid from PrintStamGegevens. After a page break, page
    ''' two holds the bank-account table, the optional message texts and the pay-code table.
    ''' </summary>
    Private Sub StamKaartPrintActions(reportItems As ReportLayOutItems)
        ' Declared with upper bound 6, so it has seven slots (0 to 6). GetHeaderFooterGegevens
        ' fills them before SetHeaderFooter uses them.
        Dim headerFooterGegevens(6) As String
        Dim s As String
        Dim j As Int32
        Try
            'te printen gegevens
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'zet headers & footers
            GeneralFunctions.GetHeaderFooterGegevens(headerFooterGegevens, False)
            rptFunctions.SetHeaderFooter(report, reportItems, headerFooterGegevens, Nothing)

            'print header
            reportItems.fontBold = True
            ' Header row: the bold title at left 10, then, on the same line at left 32, the print
            ' date and time in short formats in normal weight.
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1001
            GeneralFunctions.ErBnaam = "Stamkaart"
            rptFunctions.AddText(report, reportItems, "Stamkaart")              'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 32
            reportItems.fontBold = False
            GeneralFunctions.Fase = 1001
            GeneralFunctions.ErBnaam = "Stamkaart"
            rptFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)

            ' From here on, each item is placed relative to the one before it, so the rows below
            ' follow the header instead of starting at a fixed position.
            reportItems.positionToPreviousControl = True

            'print gegevens werkgever
            reportItems.positionOnSameLine = False
            ' Employer row: the label at left 10, then WgNr and the employer name WG(1) on the
            ' same line at left 32.
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1003
            GeneralFunctions.ErBnaam = "werkgever"
            rptFunctions.AddText(report, reportItems, "Werkgever:")             'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 32
            GeneralFunctions.Fase = 1005
            ' ErBnaam is set to the exact text about to be printed, so if AddText fails, that text
            ' is left in the shared field.
            GeneralFunctions.ErBnaam = WgNr & " " & WG(1)
            rptFunctions.AddText(report, reportItems, WgNr & " " & WG(1))       'standaard

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1007
            GeneralFunctions.ErBnaam = "Werknemer :"
            rptFunctions.AddText(report, reportItems, "Werknemer:")             'standaard

            reportItems.positionOnSameLine = True
            reportItems.fontBold = True
            reportItems.positionLeft = 32
            GeneralFunctions.Fase = 1009
            GeneralFunctions.ErBnaam = EmpNr & " " & stamKaartData.naamWn
            ' The employee line is printed in bold, and its name comes from stamKaartData rather
            ' than from Emp.
            rptFunctions.AddText(report, reportItems, EmpNr & " " & stamKaartData.naamWn)


            'spatie voorzien
            reportItems.positionOnSameLine = False
            ' Two empty lines separate the header from the field grid.
            rptFunctions.AddLegeRegel(report, reportItems, 2)

            ' The grid is added before the page break, which keeps it on page one.
            PrintStamGegevens(reportItems)
            rptFunctions.AddPageBreak(report, False)


            '......................................................Nieuwe Pagina
            reportItems = rptFunctions.GetReportDefaultItems
            ' Page two starts from fresh default items, so the bold, same-line and position
            ' settings left over from page one do not carry over.
            reportItems.fontBold = True
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1011
            GeneralFunctions.ErBnaam = "Banken " & GeneralFunctions.Emp(1).Trim
            rptFunctions.AddText(report, reportItems, "Banken " & GeneralFunctions.Emp(1).Trim)

            reportItems.positionOnSameLine = True
            reportItems.fontBold = False
            reportItems.positionLeft = 55
            GeneralFunctions.Fase = 1012
            GeneralFunctions.ErBnaam = "Geprint datum tijd"
            ' On this page the date and time use the long formats, unlike the short formats in the
            ' page-one header.
            rptFunctions.AddText(report, reportItems, "Geprint: " & Now.ToLongDateString & " " & Now.ToLongTimeString)

            'Datasource selecteren
            s = "Banken"
            ' tableName is the key that every later FillTableCell call uses to find this table, so
            ' it must match s in each of those calls.
            reportItems.tableName = s
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.fontSize = 6

            '..........................................Tabel zelf opmaken - namen kolommen, posities kolommen
            reportItems.positionLeft = 10
            reportItems.tableHeaderFontBold = True
            ' The character at index 16 of WG(40) sets the table background: "1" gives white,
            ' anything else gives light gray. WG(40) must therefore be at least 17 characters
            ' long.
            If WG(40).Substring(16, 1) = "1" Then reportItems.backColor = Color.White Else reportItems.backColor = Color.LightGray

            ' The six headers, six widths and six alignments must line up one-to-one. The narrow
            ' "V" column is the only centred one.
            reportItems.tableColumnHeaders = New String() {"Soort", "Bankrekeningnr.", "Omschrijving", "V", "Begunstigde", "Woonplaats"}
            reportItems.tableColumnWidths = New String() {"15mm", "40mm", "40mm", "8mm", "40mm", "40mm"}
            reportItems.alignment = New AlignHorzEnum() {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Center, AlignHorzEnum.Left, AlignHorzEnum.Left}
            ' The table must exist before any FillTableCell call refers to it by name.
            rptFunctions.AddTable(report, reportItems)                 'vul instellingen "voorbereiding" in

            ' Rows 1 to 5 name the five account slots in column 0. The row numbers match the Emp
            ' fields used below: 1 = Emp(16), 2 = Emp(27), 3 = Emp(50), 4 = Emp(21), 5 = Emp(29).
            rptFunctions.FillTableCell(report, s, "Netto 1", 1, 0, False)                                                           'kolomnamen
            rptFunctions.FillTableCell(report, s, "Netto 2", 2, 0, False)
            rptFunctions.FillTableCell(report, s, "Netto 3", 3, 0, False)
            rptFunctions.FillTableCell(report, s, "Reserve", 4, 0, False)
            rptFunctions.FillTableCell(report, s, "Levensl", 5, 0, False)


            ' Each account field is a fixed-width record. Characters 0-17 go to column 1, 45-74 to
            ' column 2, the single character at 76 to column 3, 77-96 to column 4 and 97-117 to
            ' column 5; characters 18-44 and 75 are not printed. Every field must be at least 118
            ' characters long, or Substring throws.
            rptFunctions.FillTableCell(report, s, Emp(16).Substring(0, 18).Trim, 1, 1, False)           'fill
            rptFunctions.FillTableCell(report, s, Emp(27).Substring(0, 18).Trim, 2, 1, False)           'fill
            rptFunctions.FillTableCell(report, s, Emp(50).Substring(0, 18).Trim, 3, 1, False)           'fill
            rptFunctions.FillTableCell(report, s, Emp(21).Substring(0, 18).Trim, 4, 1, False)           'fill
            rptFunctions.FillTableCell(report, s, Emp(29).Substring(0, 18).Trim, 5, 1, False)           'fill

            ' The 30-character slice starting at 45, trimmed, fills column 2 for each of the five
            ' rows.
            rptFunctions.FillTableCell(report, s, Emp(16).Substring(45, 30).Trim, 1, 2, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(27).Substring(45, 30).Trim, 2, 2, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(50).Substring(45, 30).Trim, 3, 2, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(21).Substring(45, 30).Trim, 4, 2, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(29).Substring(45, 30).Trim, 5, 2, False)               'fill

            ' The single character at index 76 fills the narrow, centred V column.
            rptFunctions.FillTableCell(report, s, Emp(16).Substring(76, 1).Trim, 1, 3, False)                'fill
            rptFunctions.FillTableCell(report, s, Emp(27).Substring(76, 1).Trim, 2, 3, False)                'fill
            rptFunctions.FillTableCell(report, s, Emp(50).Substring(76, 1).Trim, 3, 3, False)                'fill
            rptFunctions.FillTableCell(report, s, Emp(21).Substring(76, 1).Trim, 4, 3, False)                'fill
            rptFunctions.FillTableCell(report, s, Emp(29).Substring(76, 1).Trim, 5, 3, False)                'fill

            ' The 20 characters from index 77 go to column 4.
            rptFunctions.FillTableCell(report, s, Emp(16).Substring(77, 20).Trim, 1, 4, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(27).Substring(77, 20).Trim, 2, 4, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(50).Substring(77, 20).Trim, 3, 4, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(21).Substring(77, 20).Trim, 4, 4, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(29).Substring(77, 20).Trim, 5, 4, False)               'fill

            ' The last slice, 21 characters from index 97, goes to column 5. This slice is the one
            ' that sets the 118-character minimum length.
            rptFunctions.FillTableCell(report, s, Emp(16).Substring(97, 21).Trim, 1, 5, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(27).Substring(97, 21).Trim, 2, 5, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(50).Substring(97, 21).Trim, 3, 5, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(21).Substring(97, 21).Trim, 4, 5, False)               'fill
            rptFunctions.FillTableCell(report, s, Emp(29).Substring(97, 21).Trim, 5, 5, False)               'fill

            ' Font size goes back from the tables' size 6 to 8 for the message texts.
            reportItems.fontSize = 8                                                              'kleine letters => zelfs boodschap
            reportItems.positionToPreviousControl = True

            'spatie voorzien
            rptFunctions.AddLegeRegel(report, reportItems, 1)

            ' The message block is printed only when Emp(20) is non-empty after trimming. An empty
            ' message adds nothing, not even its heading.
            If Emp(20).Trim.Length <> 0 Then
                reportItems.positionToPreviousControl = True
                reportItems.positionOnSameLine = False
                reportItems.fontBold = True
                GeneralFunctions.Fase = 1019
                GeneralFunctions.ErBnaam = "Boodschap"
                rptFunctions.AddText(report, reportItems, "Boodschap")

                reportItems.fontBold = False
                GeneralFunctions.Fase = 1021
                GeneralFunctions.ErBnaam = Emp(20)
                rptFunctions.AddText(report, reportItems, GeneralFunctions.Emp(20), True, False, 80, 25)
            End If

            ' The same rule applies to Emp(24): its heading and text appear only when the trimmed
            ' value is non-empty.
            If Emp(24).Trim.Length <> 0 Then
                reportItems.fontBold = True
                GeneralFunctions.Fase = 1023
                GeneralFunctions.ErBnaam = "Vermelding op slip"
                rptFunctions.AddText(report, reportItems, "Vermelding op slip")

                reportItems.fontBold = False
                GeneralFunctions.Fase = 1025
                GeneralFunctions.ErBnaam = Emp(24)
                rptFunctions.AddText(report, reportItems, GeneralFunctions.Emp(24), True, False, 80, 25)
            End If

            'spatie voorzien
            rptFunctions.AddLegeRegel(report, reportItems, 1)

            ' The pay-code heading is always printed, even when the table below ends up with no
            ' filled rows.
            reportItems.fontBold = True
            GeneralFunctions.Fase = 1030
            GeneralFunctions.ErBnaam = "Looncodes"
            rptFunctions.AddText(report, reportItems, "Looncodes")

            reportItems.fontBold = False
            'Datasource selecteren
            s = "Looncodes"
            ' A second table on the same page, found through its own name "Looncodes".
            reportItems.tableName = s
            reportItems.fontSize = 6


            '..........................................Tabel zelf opmaken - namen kolommen, posities kolommen
            reportItems.positionLeft = 10
            reportItems.tableHeaderFontBold = True
            ' The same WG(40) switch as for the bank table chooses the background.
            If WG(40).Substring(16, 1) = "1" Then reportItems.backColor = Color.White Else reportItems.backColor = Color.LightGray

            ' Code and amount are right-aligned; the description is left-aligned.
            reportItems.tableColumnHeaders = New String() {"Code", "Omschrijving", "Bedrag"}
            reportItems.tableColumnWidths = New String() {"20mm", "65mm", "20mm"}
            reportItems.alignment = New AlignHorzEnum() {AlignHorzEnum.Right, AlignHorzEnum.Left, AlignHorzEnum.Right}
            rptFunctions.AddTable(report, reportItems)                 'vul instellingen "voorbereiding" in

            ' Fills one row for each entry from 1 to WlkLaatste. When WlkLaatste is 0 or less, the
            ' loop does not run and no rows are filled.
            For j = 1 To WlkLaatste
                rptFunctions.FillTableCell(report, s, Wlk(1, j), j, 0, False)        'code
                ' The description is looked up in LK at the numeric code minus 100; for example,
                ' code "105" reads LK(2, 5). Wlk(1, j) is converted to a number before the
                ' subtraction.
                rptFunctions.FillTableCell(report, s, LK(2, ConvertToInt32(ConvertToInt32(Wlk(1, j)) - 100)), j, 1, False)        'omschrijving
                rptFunctions.FillTableCell(report, s, Wlk(2, j), j, 2, False)        'bedrag
            Next


        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - StamKaartPrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Asks which paper is loaded and builds the matching notification. The suggested answer is
    ''' "1".
    ''' </summary>
    Private Sub MeldingSocialeVerzPrintActions(reportItems As ReportLayOutItems)
        Dim response As String
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint
            response = Interaction.InputBox("Leg het papier van uw keuze in de printer en kies hieronder: " & Environment.NewLine & "1 = Op blanco papier" & Environment.NewLine & "2 = Invullen op Gakformulier MSV" & Environment.NewLine & "3 = Invullen op Pienformulier melding arbeidsverhouding", "LogiSal", "1")

            ' Only "1", "2" or "3" add content. Cancel makes InputBox return an empty string, and
            ' any other answer also matches no case, so in both situations the document stays
            ' empty.
            Select Case response
                Case "1"
                    PrintBlanco(reportItems)
                Case "2"
                    PrintGak(reportItems)
                Case "3"
                    PrintPien(reportItems)
            End Select
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - MeldingSocialeVerzPrintActions"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region


#Region "Menu Print methodes"


    ''' <summary>
    ''' Prints the document built in Load without regenerating it, so the output is exactly what the
    ''' preview shows.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        'print
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'print
            report.Print()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Print_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lays out page one's field grid in four columns: a label at 10 with its value at 50, and a
    ''' second label at 100 with its value at 155. Each row starts with a label at leftPosStart, and
    ''' the next three items are placed on the same line with positionOnSameLine True.
    ''' </summary>
    Private Sub PrintStamGegevens(reportItems As ReportLayOutItems)
        'printen van de stamgegevens

        Dim leftPosStart As Int32 = 10
        Dim leftPos1 As Int32 = 50
        Dim leftPos2 As Int32 = 100
        Dim leftPos3 As Int32 = 155

        ' Widths passed with each item: 37 for first-column labels and 50 for each of the other
        ' three columns.
        Dim labelWidth As Int32 = 37
        Dim col12 As Int32 = 50
        Dim col21 As Int32 = 50
        Dim col31 As Int32 = 50
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            reportItems.fontBold = False
            ' A line spacing of 3 stays in force for the whole grid, since nothing below changes
            ' it.
            reportItems.lineSpacing = 3
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1700
            rptFunctions.AddText(report, reportItems, "Geboortenaam", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1701
            ' Most values are taken from Emp by index and trimmed; a few rows use stamKaartData
            ' instead.
            rptFunctions.AddText(report, reportItems, Emp(39).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1704
            rptFunctions.AddText(report, reportItems, "Straat", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1705
            rptFunctions.AddText(report, reportItems, Emp(3).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1706
            rptFunctions.AddText(report, reportItems, "Nummer Ink. verhouding(LA)", col21, 0)        'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1707
            rptFunctions.AddText(report, reportItems, Emp(37).Trim, col31, 0)       'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1708
            rptFunctions.AddText(report, reportItems, "Huisnummer", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1709
            rptFunctions.AddText(report, reportItems, Emp(4).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1711
            rptFunctions.AddText(report, reportItems, "1ste code LH korting", col21, 0)      'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1712
            rptFunctions.AddText(report, reportItems, Emp(60).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1713
            rptFunctions.AddText(report, reportItems, "Postcode", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1714
            rptFunctions.AddText(report, reportItems, Emp(5).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1715
            rptFunctions.AddText(report, reportItems, "Datum miv", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1716
            rptFunctions.AddText(report, reportItems, Emp(61).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1717
            rptFunctions.AddText(report, reportItems, "Plaatsnaam", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1718
            rptFunctions.AddText(report, reportItems, Emp(6).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1719
            rptFunctions.AddText(report, reportItems, "2de code LH korting", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1720
            rptFunctions.AddText(report, reportItems, Emp(62).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1721
            rptFunctions.AddText(report, reportItems, "Woonland", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1722
            rptFunctions.AddText(report, reportItems, Emp(7).Trim, col12, 0)   'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1723
            rptFunctions.AddText(report, reportItems, "Datum miv", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1724
            rptFunctions.AddText(report, reportItems, Emp(63).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1725
            rptFunctions.AddText(report, reportItems, "Telefoonnummer", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1726
            rptFunctions.AddText(report, reportItems, Emp(8).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1727
            rptFunctions.AddText(report, reportItems, "3de code LH korting", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1728
            rptFunctions.AddText(report, reportItems, Emp(64).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1729
            rptFunctions.AddText(report, reportItems, "E-mail adres", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1731
            rptFunctions.AddText(report, reportItems, Emp(26).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1732
            rptFunctions.AddText(report, reportItems, "Datum miv", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1733
            rptFunctions.AddText(report, reportItems, Emp(65).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1734
            rptFunctions.AddText(report, reportItems, "BSN", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1735
            rptFunctions.AddText(report, reportItems, Emp(9).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1736
            rptFunctions.AddText(report, reportItems, "Tabelkleur (0=wit 1=groen)", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1737
            rptFunctions.AddText(report, reportItems, Emp(68).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1738
            rptFunctions.AddText(report, reportItems, "Geboortedatum", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1739
            rptFunctions.AddText(report, reportItems, Emp(10).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1740
            rptFunctions.AddText(report, reportItems, "Inkomenscode", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1741
            rptFunctions.AddText(report, reportItems, Emp(70).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1742
            rptFunctions.AddText(report, reportItems, "Nationaliteit", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1743
            ' Emp(11) packs several values: character 0 is the civil status, character 1 the sex,
            ' and everything from index 2 on is printed here. Example: "2Vabc" prints "abc" on
            ' this row, Gehuwd for civil status and Vrouw for sex.
            rptFunctions.AddText(report, reportItems, Emp(11).Substring(2).Trim, col12, 0)    'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1744
            rptFunctions.AddText(report, reportItems, "Bijzondere categorie", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1745
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(71)), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1746
            rptFunctions.AddText(report, reportItems, "Burgerlijke staat", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            ' Character 0 of Emp(11): "1" prints Ongehuwd, "2" prints Gehuwd, and anything else
            ' prints Onbekend.
            If Emp(11).Substring(0, 1) = "1" Then
                GeneralFunctions.Fase = 1747
                rptFunctions.AddText(report, reportItems, "Ongehuwd", col12, 0)    'waarden in klein
            ElseIf Emp(11).Substring(0, 1) = "2" Then
                GeneralFunctions.Fase = 1748
                rptFunctions.AddText(report, reportItems, "Gehuwd", col12, 0)    'waarden in klein
            Else
                GeneralFunctions.Fase = 1749
                rptFunctions.AddText(report, reportItems, "Onbekend", col12, 0)    'waarden in klein
            End If

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1750
            rptFunctions.AddText(report, reportItems, "Artiest binnenland", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1751
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(72)), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1752
            rptFunctions.AddText(report, reportItems, "Man/Vrouw", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            ' Character 1 of Emp(11) is upper-cased first, so "V" or "v" prints Vrouw; any other
            ' character prints Man.
            If Emp(11).Substring(1, 1).ToUpper = "V" Then
                GeneralFunctions.Fase = 1753
                rptFunctions.AddText(report, reportItems, "Vrouw", col12, 0)    'waarden in klein
            Else
                GeneralFunctions.Fase = 1754
                rptFunctions.AddText(report, reportItems, "Man", col12, 0)    'waarden in klein
            End If

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1755
            rptFunctions.AddText(report, reportItems, "Artiest buitenland", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1756
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(76)), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1757
            rptFunctions.AddText(report, reportItems, "identiteitsbewijs", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1758
            rptFunctions.AddText(report, reportItems, Emp(28).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1759
            rptFunctions.AddText(report, reportItems, "Artiest % kostenaftrek", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1760
            rptFunctions.AddText(report, reportItems, Emp(73).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1761
            rptFunctions.AddText(report, reportItems, "Beroep", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1762
            rptFunctions.AddText(report, reportItems, Emp(13).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1763
            rptFunctions.AddText(report, reportItems, "Aannemers enz j/n", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1764
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(75)).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1765
            rptFunctions.AddText(report, reportItems, "Datum in dienst", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1766
            rptFunctions.AddText(report, reportItems, Emp(14).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1767
            rptFunctions.AddText(report, reportItems, "Reserve", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1768
            rptFunctions.AddText(report, reportItems, Emp(78).Trim, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1769
            rptFunctions.AddText(report, reportItems, "Contract t/m datum of 0", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1770
            rptFunctions.AddText(report, reportItems, Emp(15).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1771
            rptFunctions.AddText(report, reportItems, "Beroepssporter buitenland", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1772
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(79)).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1773
            rptFunctions.AddText(report, reportItems, "Afdeling", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1774
            rptFunctions.AddText(report, reportItems, Emp(17).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1775
            rptFunctions.AddText(report, reportItems, "Reden geen bijtelling", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1776
            ' This value comes from stamKaartData, not from Emp, and is printed without trimming.
            rptFunctions.AddText(report, reportItems, stamKaartData.autoVanDeZaak, col31, 0)      'waarden in klein

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1777
            rptFunctions.AddText(report, reportItems, "Ontslagen j/n", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1778
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(18)), col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1779
            rptFunctions.AddText(report, reportItems, "Personeelslening", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1780
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(58).Substring(3, 1)), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1781
            rptFunctions.AddText(report, reportItems, "Datum uit dienst", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1782
            rptFunctions.AddText(report, reportItems, Emp(19).Trim, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1783
            rptFunctions.AddText(report, reportItems, "Loontijdvak 0=M 1=W 2=4W 3=K 4=D", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            GeneralFunctions.Fase = 1784
            reportItems.positionLeft = leftPos3
            rptFunctions.AddText(report, reportItems, Emp(90).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1785
            rptFunctions.AddText(report, reportItems, "Basis dienstverband", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1786
            rptFunctions.AddText(report, reportItems, stamKaartData.dienstVerband, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1787
            rptFunctions.AddText(report, reportItems, "Dagen per week", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1788
            rptFunctions.AddText(report, reportItems, Emp(92).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1789
            rptFunctions.AddText(report, reportItems, "Invloed Verz. plicht", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1790
            rptFunctions.AddText(report, reportItems, stamKaartData.invloedVerzekeringsPlicht, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1791
            rptFunctions.AddText(report, reportItems, "Uren per week", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1792
            rptFunctions.AddText(report, reportItems, Emp(93).Trim, col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1793
            rptFunctions.AddText(report, reportItems, "CAO code", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1794
            rptFunctions.AddText(report, reportItems, stamKaartData.caoCode, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1795
            rptFunctions.AddText(report, reportItems, "Schakelaar WG aan/uit 30x", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1796
            ' Emp(94) here, and Emp(95) two rows below, are printed untrimmed, exactly as stored.
            rptFunctions.AddText(report, reportItems, Emp(94), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1797
            rptFunctions.AddText(report, reportItems, "Regelmatig arbeidspatroon", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1798
            rptFunctions.AddText(report, reportItems, stamKaartData.arbeidsPatroon, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1799
            rptFunctions.AddText(report, reportItems, "Schakelaar WN aan/uit 30x", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1800
            rptFunctions.AddText(report, reportItems, Emp(95), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1801
            rptFunctions.AddText(report, reportItems, "Code incl. lager loon", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1802
            rptFunctions.AddText(report, reportItems, stamKaartData.codeLagerLoon, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1803
            rptFunctions.AddText(report, reportItems, "verzekerd ZW", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1804
            ' Only the character at index 4 of Emp(58) is passed on here, as index 3 is for the
            ' Personeelslening row above. Emp(58) needs at least five characters for this row.
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(58).Substring(4, 1)), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1805
            rptFunctions.AddText(report, reportItems, "Duur contract", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1806
            rptFunctions.AddText(report, reportItems, stamKaartData.duurContract, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1807
            rptFunctions.AddText(report, reportItems, "Afw bruto uurloon", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1808
            rptFunctions.AddText(report, reportItems, Emp(97), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            GeneralFunctions.Fase = 1809
            rptFunctions.AddText(report, reportItems, "Vrijstelling 55+", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            GeneralFunctions.Fase = 1810
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(stamKaartData.vrijstelling55Plus), col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1811
            rptFunctions.AddText(report, reportItems, "Afw netto uurloon", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1812
            rptFunctions.AddText(report, reportItems, Emp(98), col31, 0)      'waarden in normaal

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = leftPosStart
            ' Fase is not updated for this label or its value, so a failure in either one leaves
            ' Fase at 1812 from the previous row.
            rptFunctions.AddText(report, reportItems, "LKV (Oud/AG/Baan/Herpl)", labelWidth, 0)         'labels in standaard-font

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos1
            rptFunctions.AddText(report, reportItems, stamKaartData.lkv, col12, 0)  'waarden in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos2
            GeneralFunctions.Fase = 1813
            rptFunctions.AddText(report, reportItems, "Res. Vakgeld op slip", col21, 0)     'labels in klein

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = leftPos3
            GeneralFunctions.Fase = 1814
            rptFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(99)), col31, 0)      'waarden in normaal

            '.........................................einde pagina
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintStamGegevens"
            GeneralFunctions.ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Opens the print dialog for the document that is already built.
    ''' </summary>
    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        'print setup
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'printerinstellingen
            report.PrintDialog()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Setup_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the built document as a PDF under a name the user confirms. The suggested name is
    ''' "Stamkaart" followed by EmpNr, for example "Stamkaart42.pdf".
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        'print pdf
        Dim bestandsNaam As String
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'printen
            sfd_SaveAsPdf.FileName = "Stamkaart" & EmpNr & ".pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The dialog starts in the folder stored in WG(36) when that folder exists, and
            ' otherwise in the root of drive C.
            If (System.IO.Directory.Exists(WG(36))) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If

            ' Cancelling the dialog leaves the sub without exporting anything.
            If sfd_SaveAsPdf.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                bestandsNaam = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If
            GeneralFunctions.Fase = 30                                              'tekst naar pdf opslaan
            report.Export(bestandsNaam, True)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_PDF_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the document to a fixed PDF path, writes a mail record that points at that file, and
    ''' then starts the mail program from Pad with the user's login name. These steps must stay in
    ''' this order, so the attachment and the mail record both exist before the program is launched.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        Dim bestandsNaam As String
        Dim logimailPath As List(Of objMailGegevens)
        Dim emailGegevens As objMailGegevens
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            logimailPath = New List(Of objMailGegevens)
            emailGegevens = New objMailGegevens

            'printen
            GeneralFunctions.Fase = 10                                              'tekst naar pdf opslaan
            ' The folder is Pad followed by WgNr, and the file name joins LMail, WgNr,
            ' stamWerknemer and EmpNr. No dialog is shown.
            bestandsNaam = Pad & WgNr & "\LMail" & WgNr & "stamWerknemer" & EmpNr & ".pdf"
            report.Export(bestandsNaam, True)

            'email
            GeneralFunctions.Fase = 20                                              'openen LogiMail
            ' The recipient is Emp(26), the field the card prints as E-mail adres. The body
            ' becomes "Bijgaand uw stamkaart" because the subject is lower-cased.
            emailGegevens.Email = Emp(26)
            emailGegevens.Onderwerp = "Stamkaart"
            emailGegevens.BodyTekst = "Bijgaand uw " & emailGegevens.Onderwerp.ToLower
            emailGegevens.listAttachments.Add(bestandsNaam)
            ' The list holds only this one message, and WriteFile stores it with the
            ' SendFromApplication option under gebruiker.loginNaam.
            logimailPath.Add(emailGegevens)
            emailGegevens.WriteFile(logimailPath, objMailGegevens.eOptie.SendFromApplication, gebruiker.loginNaam)

            GeneralFunctions.Fase = 30                                              'LogiMail starten
            ' ErBnaam is reused to hold the program path, so if the program fails to start, that
            ' path is left in the shared field.
            ErBnaam = Pad & "LogiMail.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Email_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub


#End Region


#Region "Meldingen Sociale Verzekeringen methodes"
    ''' <summary>
    ''' Builds the blank-paper notification. It prints a line with the print time, the employer and
    ''' employee names, and then six blocks in a fixed order: employer, employee, reasons, insurance
    ''' table, various data and signature frames.
    ''' </summary>
    Private Sub PrintBlanco(reportItems As ReportLayOutItems)
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'printen
            reportItems.fontBold = False

            reportItems.positionOnSameLine = True
            ' Placed at left 60 as the first content item, so the print time starts the page.
            reportItems.positionLeft = 60
            rptFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)

            reportItems.positionOnSameLine = False
            reportItems.positionToPreviousControl = True
            ' The employer and employee lines are stacked below the print-time line, with labels
            ' at left 20 and values at 55.
            reportItems.positionLeft = 20
            rptFunctions.AddText(report, reportItems, "Werkgever:")          'gegevens werkgever => vaste lay-out

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 55
            ' Only the first three characters of WGnaam are used, so WGnaam must be at least three
            ' characters long; WG(1) follows after a space.
            rptFunctions.AddText(report, reportItems, WerknemerGeneral.WGnaam.Substring(0, 3) & " " & WG(1))          'waarde variabel => gegevens werkgever

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 20
            rptFunctions.AddText(report, reportItems, "Werknemer:")      'gegevens werknemer => vaste lay-out

            reportItems.fontBold = True
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 55
            rptFunctions.AddText(report, reportItems, stamKaartData.naamWn)         'waarde variabel => gegevens werknemer

            ' Each block sets its own top position. The reasons, insurance, various-data and
            ' signature blocks all start from GetReportDefaultItems, so they do not depend on
            ' settings left behind by the blocks before them.
            PrintBlokWerkgever(reportItems)
            PrintBlokWerkNemer(reportItems)
            PrintRedenen(reportItems)
            PrintVerzekeringGegevens(reportItems)
            PrintDiverseGegevens(reportItems)
            PrintHandtekeningen(reportItems)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlanco"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a pre-printed form. Each value goes to fixed left and top coordinates that must match
    ''' the paper, so moving a field means changing both numbers.
    ''' </summary>
    Private Sub PrintGak(reportItems As ReportLayOutItems)

        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'printen
            'Formulier is 2 pagina's lang
            'pagina 1 => invullen adres werkgever => LogiSal
            reportItems.fontBold = True

            'datum
            reportItems.positionLeft = 45
            reportItems.positionTop = 70
            rptFunctions.AddText(report, reportItems, WG(8).Trim)

            'tijd
            reportItems.positionLeft = 45
            reportItems.positionTop = 77
            rptFunctions.AddText(report, reportItems, WG(13).Trim)

            'bsn
            reportItems.positionLeft = 79
            reportItems.positionTop = 93
            rptFunctions.AddText(report, reportItems, Emp(9).Trim)

            'geboortedatum
            reportItems.positionLeft = 145
            reportItems.positionTop = 93
            rptFunctions.AddText(report, reportItems, Emp(10).Trim)

            'naam
            reportItems.positionLeft = 80
            reportItems.positionTop = 105
            ' Emp(1) and Emp(2) are joined without a separator.
            rptFunctions.AddText(report, reportItems, Emp(1) & Emp(2))

            'm/v
            If Emp(11).Substring(1, 1) = "M" Then
                reportItems.positionLeft = 178
            Else
                reportItems.positionLeft = 191
            End If
            reportItems.positionTop = 105
            rptFunctions.AddText(report, reportItems, "X")

            'straat
            reportItems.positionLeft = 80
            reportItems.positionTop = 111
            rptFunctions.AddText(report, reportItems, Emp(3) & " " & Emp(4))

            'postcode
            reportItems.positionLeft = 80
            reportItems.positionTop = 118
            rptFunctions.AddText(report, reportItems, Emp(5) & Emp(6))

            'datum in-dienst
            reportItems.positionLeft = 116
            reportItems.positionTop = 131
            rptFunctions.AddText(report, reportItems, Emp(14))

            ' The leaving date is printed only when Val(Emp(18)) is non-zero. Val returns 0 for
            ' empty or non-numeric text, and in that case the box stays empty.
            If Val(Emp(18)) <> 0 Then
                'datum uit-dienst
                reportItems.positionLeft = 116
                reportItems.positionTop = 144
                rptFunctions.AddText(report, reportItems, Emp(19))
            End If

            'uren op papier
            reportItems.positionLeft = 90
            reportItems.positionTop = 213
            ' Prints the hours per week, Emp(93), as PrintPien does.
            rptFunctions.AddText(report, reportItems, Emp(93).Trim)        'standaard
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintGak"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a second pre-printed form. It starts from default layout items and places each value
    ''' at absolute coordinates.
    ''' </summary>
    Private Sub PrintPien(reportItems As ReportLayOutItems)
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'printen
            'pagina 1

            'formulier invullen op laser-printer
            reportItems = rptFunctions.GetReportDefaultItems
            reportItems.fontBold = True
            ' The employer lines are placed at left 70 and step down by 6, from top 36 to 54.
            reportItems.positionLeft = 70
            reportItems.positionTop = 36
            rptFunctions.AddText(report, reportItems, WG(13))            'uwv nummer

            reportItems.positionLeft = 70
            reportItems.positionTop = 42
            rptFunctions.AddText(report, reportItems, WG(1))             'naam werkgever

            reportItems.positionLeft = 70
            reportItems.positionTop = 48
            rptFunctions.AddText(report, reportItems, WG(2) & " " & WG(3))              'adres werkgever

            reportItems.positionLeft = 70
            reportItems.positionTop = 54
            rptFunctions.AddText(report, reportItems, WG(4) & " " & WG(5))    'postcode en plaats werkgever

            reportItems.positionLeft = 55
            reportItems.positionTop = 65
            rptFunctions.AddText(report, reportItems, Emp(9))         'bsn

            reportItems.positionLeft = 55
            reportItems.positionTop = 73
            rptFunctions.AddText(report, reportItems, Emp(1))      'naam

            ' Pads a short Emp(2) with ten spaces before slicing and writes the padded value back
            ' into the shared Emp array. Any value shorter than 11 characters becomes at least 10
            ' long, so Substring(0, 10) cannot throw. Example: "J.P." (4 characters) becomes 14
            ' long; its first 10 characters go to the initials position, and the remaining 4
            ' spaces are printed at left 55.
            If Emp(2).Length < 11 Then Emp(2) = Emp(2).PadRight(Emp(2).Length + 10)

            reportItems.positionLeft = 150
            reportItems.positionTop = 80
            'voorletters
            rptFunctions.AddText(report, reportItems, Emp(2).Substring(0, 10))      'voorletters werknemer

            ' After the padding, every Emp(2) is at least 10 characters long, so this branch
            ' always runs. For a value of exactly 10 characters, Substring(10) returns "".
            If Emp(2).Length >= 10 Then
                reportItems.positionLeft = 55
                reportItems.positionTop = 80
                'voorvoegsels
                rptFunctions.AddText(report, reportItems, Emp(2).Substring(10))
            End If

            reportItems.positionLeft = 55
            reportItems.positionTop = 85
            rptFunctions.AddText(report, reportItems, Emp(10))        'geboortedatum

            ' An exact "M" places the cross at left 157; any other value places it at 167.
            If Emp(11).Substring(1, 1) = "M" Then
                reportItems.positionLeft = 157
            Else
                reportItems.positionLeft = 167
            End If
            reportItems.positionTop = 86
            rptFunctions.AddText(report, reportItems, "X")            'geslacht

            reportItems.positionLeft = 55
            reportItems.positionTop = 104
            rptFunctions.AddText(report, reportItems, Emp(3))         'straat

            reportItems.positionLeft = 55
            reportItems.positionTop = 110
            rptFunctions.AddText(report, reportItems, Emp(4))         'huisnummer

            reportItems.positionLeft = 55
            reportItems.positionTop = 115
            'postcode en plaats
            rptFunctions.AddText(report, reportItems, Emp(5) & " " & Emp(6))

            ' When character 0 of Emp(11) is "2" (printed as Gehuwd on the card), the cross goes
            ' to left 78; any other value puts it at 53.
            If Emp(11).Substring(0, 1) = "2" Then                                   'staat
                reportItems.positionLeft = 78
            Else
                reportItems.positionLeft = 53
            End If
            reportItems.positionTop = 120
            rptFunctions.AddText(report, reportItems, "X")                     'staat

            'oproeppanel is verwijderd
            reportItems.positionLeft = 139
            reportItems.positionTop = 174
            ' Emp(93) is printed as stored, without trimming.
            rptFunctions.AddText(report, reportItems, Emp(93))                'uren op papier

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintPien"
            GeneralFunctions.ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Employer block of the blank notification. It places an empty item first at left 17, top 40,
    ''' then label and value pairs, with labels at spl and values at spr, each pair on its own line
    ''' below the one before.
    ''' </summary>
    Private Sub PrintBlokWerkgever(reportItems As ReportLayOutItems)
        Dim spl As Int32 = 20                           'spatie voor links => sp(atie)l(inks)
        Dim spr As Int32 = 43                           'spatie voor rechts => sp(atie)r(echts)
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'opmaken
            reportItems.positionToPreviousControl = False
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 17
            reportItems.positionTop = 40
            ' The single-space text, with its extra size arguments, is added before the labels.
            ' The labels start lower, at top 43, so they fall inside its area.
            rptFunctions.AddText(report, reportItems, " ", True, False, 85, 55)               'standaard

            'titel 
            GeneralFunctions.Fase = 1101
            GeneralFunctions.ErBnaam = "Werkgever"
            ' Switches to absolute placement for the title, so it lands at top 43 rather than
            ' after the item before it.
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = spl
            reportItems.positionTop = 43
            reportItems.fontBold = True
            rptFunctions.AddText(report, reportItems, "Werkgever")             'standaard

            'werkgever invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            reportItems.fontBold = False            'standaard
            GeneralFunctions.Fase = 1103
            GeneralFunctions.ErBnaam = WG(1)
            rptFunctions.AddText(report, reportItems, WG(1))                   'Variabel => werkgever

            'adres tekst invullen
            reportItems.positionToPreviousControl = True
            ' From the address on, items follow the previous one, and each new label starts a new
            ' line.
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1104
            GeneralFunctions.ErBnaam = "adres"
            rptFunctions.AddText(report, reportItems, "Adres")                  'standaard

            'adres invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1105
            GeneralFunctions.ErBnaam = WG(2) & WG(3)
            ' WG(2) and WG(3) are joined without a space.
            rptFunctions.AddText(report, reportItems, WG(2) & WG(3))                  'Variabel => werkgever

            'postcode tekst invullen
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1106
            GeneralFunctions.ErBnaam = "Postcode"
            rptFunctions.AddText(report, reportItems, "Postcode")                  'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1107
            GeneralFunctions.ErBnaam = WG(4)
            rptFunctions.AddText(report, reportItems, WG(4))                   'Variabel => werkgever

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1108
            GeneralFunctions.ErBnaam = "Plaats"
            rptFunctions.AddText(report, reportItems, "Plaats")                  'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1109
            GeneralFunctions.ErBnaam = WG(5)
            rptFunctions.AddText(report, reportItems, WG(5))                   'Variabel => werkgever

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1110
            GeneralFunctions.ErBnaam = "Uwv nr"
            rptFunctions.AddText(report, reportItems, "UWV nr")                  'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1111
            GeneralFunctions.ErBnaam = WG(13)
            rptFunctions.AddText(report, reportItems, WG(13))                   'Variabel => werkgever

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1112
            GeneralFunctions.ErBnaam = "lbnr"
            rptFunctions.AddText(report, reportItems, "Lb nr")                  'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1113
            GeneralFunctions.ErBnaam = WG(12)
            rptFunctions.AddText(report, reportItems, WG(12))                   'Variabel => werkgever


        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlokWerkgever"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Employee block, to the right of the employer block. It follows the same pattern, with labels
    ''' at 104 and values at 134, over a yellow area that starts at left 101, top 40. Fase is set to
    ''' 1 at every step, so a failure here does not show which row failed.
    ''' </summary>
    Private Sub PrintBlokWerkNemer(reportItems As ReportLayOutItems)
        Dim spl As Int32 = 104                           'spatie voor links => sp(atie)l(inks)
        Dim spr As Int32 = 134                           'spatie voor rechts => sp(atie)r(echts)
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            'tekeningsdeel
            reportItems.positionOnSameLine = False
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = 101
            reportItems.positionTop = 40
            ' The yellow backColor stays set on reportItems for all the texts that follow in this
            ' block.
            reportItems.backColor = Color.Yellow
            rptFunctions.AddText(report, reportItems, " ", True, True, 84, 55)              'standaard

            'tekst
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = spl
            reportItems.positionTop = 43
            reportItems.fontBold = True
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Werknemer")             'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            reportItems.fontBold = False
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(1))                   'Variabel => werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Voorletters")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(2))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Straat")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(3))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Huisnummer")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(4))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Postcode")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(5))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Plaatsnaam")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(6))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Land")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(7))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "BSN")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(9))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Geboortedatum")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, Emp(10))                   'Variabel => Werknemer

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Burg stand")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            ' Same rule for character 0 of Emp(11) as on the card: "1" prints Ongehuwd, "2" prints
            ' Gehuwd, and anything else prints Onbekend.
            If Emp(11).Substring(0, 1) = "1" Then
                GeneralFunctions.Fase = 1
                rptFunctions.AddText(report, reportItems, "Ongehuwd")                 'standaard
            ElseIf Emp(11).Substring(0, 1) = "2" Then
                GeneralFunctions.Fase = 1
                rptFunctions.AddText(report, reportItems, "Gehuwd")                 'standaard
            Else
                GeneralFunctions.Fase = 1
                rptFunctions.AddText(report, reportItems, "Onbekend")                 'standaard
            End If

            'tekst
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = spl
            GeneralFunctions.Fase = 1
            rptFunctions.AddText(report, reportItems, "Geslacht")                  'standaard

            'invullen
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = spr
            ' Here only an exact "M" prints Man; every other value prints Vrouw.
            If Emp(11).Substring(1, 1) = "M" Then
                GeneralFunctions.Fase = 1
                rptFunctions.AddText(report, reportItems, "Man")                 'standaard
            Else
                GeneralFunctions.Fase = 1
                rptFunctions.AddText(report, reportItems, "Vrouw")                 'standaard
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlokWerkNemer"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reason list. It starts from default items at left 20, top 113, and stacks each text below
    ''' the one before. Only the in-service date, and the leaving date when it parses, are filled in
    ''' at left 80.
    ''' </summary>
    Private Sub PrintRedenen(reportItems As ReportLayOutItems)
        Dim datum As Date
        Try
            'reden => standaardtekst
            reportItems = rptFunctions.GetReportDefaultItems

            reportItems.fontBold = True
            reportItems.positionLeft = 20
            reportItems.positionTop = 113
            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "Reden van melding")             'standaard

            reportItems.fontBold = False
            reportItems.positionToPreviousControl = True
            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Indiensttreding")             'standaard

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 80
            GeneralFunctions.Fase = 2
            ' Emp(14) is printed as stored, on the same line as the in-service text.
            rptFunctions.AddText(report, reportItems, Emp(14))                   'Variabel => indienst op

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 20

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Wijziging 'gegevens over verzekering'")             'standaard

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Wijziging 'overige gegevens'")             'standaard

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Uitdiensttreding")             'standaard

            ' Date.TryParse uses the current culture. An empty or otherwise unparsable Emp(19)
            ' skips the date, and the list simply continues.
            If Date.TryParse(Emp(19), datum) Then
                'verlaat
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 80
                GeneralFunctions.Fase = 2
                rptFunctions.AddText(report, reportItems, Emp(19))                   'Variabel => uitdienst op
                ' Same-line and left position are restored, so the following reasons start new
                ' lines at left 20.
                reportItems.positionOnSameLine = False
                reportItems.positionLeft = 20
            End If

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Overlijden")             'standaard

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0 Correctie op vorige melding")             'standaard

            GeneralFunctions.Fase = 2
            rptFunctions.AddText(report, reportItems, "0")             'standaard

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintRedenen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Insurance table on the right (left 185, right-aligned, top 113). Column 0 holds names taken
    ''' from WG; column 1 holds Ja or Neen for each row, derived from the switch string Emp(95) and
    ''' an employer flag in WG.
    ''' </summary>
    Private Sub PrintVerzekeringGegevens(reportItems As ReportLayOutItems)
        Dim blokBegin As Int32
        Dim rij As Int32
        Dim i As Int32
        Try
            reportItems = rptFunctions.GetReportDefaultItems
            reportItems.tableName = "Verzekeringen"
            reportItems.fontSize = 6
            reportItems.positionLeft = 185
            reportItems.positionTop = 113
            reportItems.backColor = Color.Silver
            reportItems.tableColumnHeaders = New String() {"Verzekering voor:"}              'header voor kolom "Verzekering voor"
            ' Two widths are given but only one header, so column 1 is filled below without a
            ' header text of its own.
            reportItems.tableColumnWidths = New String() {"30mm", "15mm"}                             'breedte voor kolom "naam", "waarde"
            reportItems.alignToRight = True
            rptFunctions.AddTable(report, reportItems)

            ' i runs 50, 80, ... 920, which is 30 values, so rows 1 to 30 get WG(50), WG(80), ...
            ' WG(920) as their names. rij starts at 0 and is raised before each use.
            For i = 50 To 920 Step 30
                rij = rij + 1
                rptFunctions.FillTableCell(report, "Verzekeringen", WG(i), rij, 0, False)
            Next i

            ' Rows 1 to 30 get a value. Ja is possible only when character i-1 of Emp(95) is "1",
            ' and even then a WG(((i - 1) * 30) + 50 + 1) equal to "N" gives Neen. Example: i = 1 reads
            ' character 0 of Emp(95) and, if it is "1", checks WG(51). Emp(95) must be at least 30
            ' characters long.
            For i = 1 To 30
                ' Fase holds the row number, so a failure shows which row was being filled.
                GeneralFunctions.Fase = i
                If Emp(95).Substring(i - 1, 1) = "1" Then
                    blokBegin = ((i - 1) * 30) + 50
                    If WG(blokBegin + 1) = "N" Then
                        rptFunctions.FillTableCell(report, "Verzekeringen", "Neen", i, 1, False)
                    Else
                        rptFunctions.FillTableCell(report, "Verzekeringen", "Ja", i, 1, False)
                    End If
                Else
                    rptFunctions.FillTableCell(report, "Verzekeringen", "Neen", i, 1, False)
                End If
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintVerzekeringGegevens"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Various-data table at left 17, top 150. It has ten labels in column 0 and values for rows 1
    ''' to 6 in column 1; rows 7 to 10 get only their labels.
    ''' </summary>
    Private Sub PrintDiverseGegevens(reportItems As ReportLayOutItems)
        Dim tableName As String
        ' betaaltVia is reused as scratch text for three different rows.
        Dim betaaltVia As String
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            reportItems = rptFunctions.GetReportDefaultItems
            tableName = "Diversen"
            reportItems.tableName = tableName
            reportItems.fontSize = 6
            reportItems.positionLeft = 17
            reportItems.positionTop = 150
            reportItems.backColor = Color.Silver
            reportItems.tableColumnHeaders = New String() {"Diverse gegevens:"}
            reportItems.tableColumnWidths = New String() {"40mm", "60mm"}
            rptFunctions.AddTable(report, reportItems)

            reportItems.fontBold = False
            rptFunctions.FillTableCell(report, tableName, "Basis dienstverband", 1, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Verzekeringplicht", 2, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Code CAO", 3, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Duur contract", 4, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Regelmatig arbeidspatroon", 5, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Loonheffingskorting", 6, 0, False)

            rptFunctions.FillTableCell(report, tableName, "Loonperiode", 7, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Loonsom", 8, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Werkdagen per week", 9, 0, False)
            rptFunctions.FillTableCell(report, tableName, "Werkuren per week", 10, 0, False)

            ' Val(Emp(40)) from 1 to 9 selects the text for the basis of employment. Any other
            ' value, including the 0 that Val returns for empty text, leaves the cell empty.
            If Val(Emp(40)) = 1 Then
                betaaltVia = "Arbeidsovereenkomst"
            ElseIf Val(Emp(40)) = 2 Then
                betaaltVia = "Deelvisser"
            ElseIf Val(Emp(40)) = 3 Then
                betaaltVia = "Musicus/artiest"
            ElseIf Val(Emp(40)) = 4 Then
                betaaltVia = "Stagiaire"
            ElseIf Val(Emp(40)) = 5 Then
                betaaltVia = "WSW-er"
            ElseIf Val(Emp(40)) = 6 Then
                betaaltVia = "Uitzendkracht"
            ElseIf Val(Emp(40)) = 7 Then
                betaaltVia = "Publiekrechtelijke aanstelling"
            ElseIf Val(Emp(40)) = 8 Then
                betaaltVia = "opting-in regeling"
            ElseIf Val(Emp(40)) = 9 Then
                betaaltVia = "Overige fictieve dienstbetrekkingen"
            Else
                betaaltVia = ""
            End If

            rptFunctions.FillTableCell(report, tableName, betaaltVia, 1, 1, False)

            ' Values 0 to 5 are mapped to texts; any other value leaves the cell empty. This value
            ' is read from sociaalInformatie, not from Emp.
            If sociaalInformatie.invloedVerzekeringsPlicht = 0 Then
                betaaltVia = "N.v.t."
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 1 Then
                betaaltVia = "Familie van de eigenaar"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 2 Then
                betaaltVia = "Vorige eigenaar"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                betaaltVia = "DGA"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 4 Then
                betaaltVia = "Oproep zonder verplichting"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                betaaltVia = "Oproep met verplichting"
            Else
                betaaltVia = ""
            End If
            rptFunctions.FillTableCell(report, tableName, betaaltVia, 2, 1, False)

            rptFunctions.FillTableCell(report, tableName, Emp(45).Trim, 3, 1, False)
            ' Only 0 means an open-ended contract; any other value prints Bepaalde tijd.
            If sociaalInformatie.contractDuur = 0 Then
                rptFunctions.FillTableCell(report, tableName, "Onbepaalde tijd", 4, 1, False)
            Else
                rptFunctions.FillTableCell(report, tableName, "Bepaalde tijd", 4, 1, False)
            End If

            rptFunctions.FillTableCell(report, tableName, ConvertToJaNee(sociaalInformatie.codeLagerLoon), 5, 1, False)

            ' The last non-zero value of Emp(60), Emp(62) and Emp(64), checked in that order,
            ' wins, and only a final value of 1 prints Ja. Example: "1", "0", "0" gives Ja, while
            ' "1", "2", "0" gives Nee because Emp(62) overrides Emp(60).
            betaaltVia = Emp(60)
            If Val(Emp(62)) <> 0 Then betaaltVia = Emp(62)
            If Val(Emp(64)) <> 0 Then betaaltVia = Emp(64)
            If Val(betaaltVia) = 1 Then
                rptFunctions.FillTableCell(report, tableName, "Ja", 6, 1, False)    'normaal = nee
            Else
                rptFunctions.FillTableCell(report, tableName, "Nee", 6, 1, False)    'normaal = nee
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintDiverseGegevens"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Draws two signature frames of equal size at top 260, one at left 17 and one at left 185 with
    ''' right alignment, each with its caption five units lower.
    ''' </summary>
    Private Sub PrintHandtekeningen(reportItems As ReportLayOutItems)
        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            reportItems = rptFunctions.GetReportDefaultItems
            reportItems.fontSize = 6
            reportItems.positionLeft = 17
            reportItems.positionTop = 260
            rptFunctions.AddKader(report, reportItems, False, 80, 25)

            reportItems.positionLeft = 185
            reportItems.positionTop = 260
            reportItems.alignToRight = True
            rptFunctions.AddKader(report, reportItems, False, 80, 25)

            reportItems.positionLeft = 21
            reportItems.positionTop = 265
            GeneralFunctions.Fase = 3
            rptFunctions.AddText(report, reportItems, "Handtekening werknemer")

            reportItems.positionLeft = 109
            reportItems.positionTop = 265
            GeneralFunctions.Fase = 3
            rptFunctions.AddText(report, reportItems, "Handtekening werkgever")

            GeneralFunctions.LeesAlgpercFix()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintHandtekeningen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Gives each toolbar button a tooltip. The print button names the configured printer when one
    ''' is set.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTips As ToolTip = New ToolTip

        Try
            GeneralFunctions.Fase = 0                                               'tijdelijke fase
            GeneralFunctions.ErBnaam = ""                                           'naam te printen bestand => bestandsprint

            ' In VB, comparing a String with Nothing using <> treats an empty string as Nothing,
            ' so the printer name is shown only when it is neither empty nor "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTips.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTips.SetToolTip(cmd_Print, "Print")
            End If
            toolTips.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTips.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTips.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTips.SetToolTip(cmd_Terug, "Terug")
            toolTips.SetToolTip(cmd_Einde, "Einde")
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - SetToolTips"
            GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region

End Class
