Option Explicit On

Imports LogiSal.GeneralFunctions

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The backup reminder appears only when CumulatiefLA, JopBel, SjowLevNiet and VanHist are all
    ''' False. The module variables are then cleared, and finally the settings are written. Any
    ''' failure goes to ErPres under this handler's ErModule label, and the close goes ahead.
    ''' </summary>
    Private Sub Frm6PrLA_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' The window position is saved first, so the next GetReportPosition call in
            ' FrmPrLA_Load reopens the preview in the same place.
            LogiSal.GeneralFunctions.SetReportPosition(Me)

            ''en heel nieuw - kan het in september 2010 nog mis gaan?
            If CumulatiefLA = False Then
                ''nieuw vanaf 2010
                If JopBel = False Then
                    If SjowLevNiet = False Then
                        If VanHist = False Then
                            ' WG(43) is padded with five spaces before taking character 5, so a
                            ' short or empty setting gives a blank instead of an empty string. A
                            ' blank differs from "1", so the reminder is then shown.
                            Oude = Mid(WG(43) + "     ", 5, 1)
                            If Oude <> "1" Then
                                Oude = "Volgens de leveringsvoorwaarden bent u verplicht en in uw eigen belang adviseren wij u"
                                Oude = Oude + Chr(13)
                                Oude = Oude + "een niet-overschrijfbare kopie te maken van deze administratie."
                                Oude = Oude + Chr(13)
                                Oude = Oude + "U kunt een zip-kopie maken via het menu Beheer."
                                MessKop = "Kopie"
                                MessBody = Oude
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If ''bij nieuwe installatie niet melden.
                        End If
                    End If
                End If
            End If
            ''einde nieuw sep-2010

            ModLA.AlleVarLeeg()

            ' Only for this multiUser value are the employer and employee choices and the
            ' start-screen setting copied back into gebruiker. They must be copied before
            ' WriteFile below, or they would not be saved.
            If instellingen.multiUser = "199959" Then

                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling

            End If

            ' Runs for every close, whatever branch was taken above.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormClosed"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' The form sees keys before its controls. This assumes the form's KeyPreview is set, which is
    ''' not shown here.
    ''' </summary>
    Private Sub FrmPrLA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try
            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = ""

            ' With Enter turned into Tab, pressing Enter on a field moves focus forward the way
            ' Tab does.
            If e.KeyCode = System.Windows.Forms.Keys.Return Then
                SendKeys.Send("{TAB}") ''deze regel maakt dat TAB simuleert en bij button events uitwerkt.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then '-------Helpknop
                ' F1 and F2 both open the same help page for this screen.
                System.Windows.Forms.Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Loonaangifte.htm")
            ElseIf e.KeyCode = System.Windows.Forms.Keys.ControlKey Then
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = System.Windows.Forms.Keys.[Next] Then
                ' The counter starts at 1 and is increased before each scroll. The test passes for
                ' 1 through 113, so one Page Down gives 113 single scroll steps. Page Up below
                ' uses the same count upward.
                Dim M As Integer = 1
                Do While M <= 113
                    M = M + 1
                    Prev.PreviewPane.DoScrollDown()
                Loop
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Prior Then
                Dim g As Integer = 1
                Do While g <= 113
                    g = g + 1
                    Prev.PreviewPane.DoScrollUp()
                Loop
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Windows.Forms.Keys.Add Then
                ' Plus and minus on the numeric keypad zoom the preview. The key press is not
                ' suppressed here, unlike Page Up and Page Down.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Windows.Forms.Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLA - Frm_KeyDown"
            LogiSal.GeneralFunctions.ErPres()
        End Try


    End Sub
    ''' <summary>
    ''' Load sets the title and button colours and picks which send buttons are visible from the
    ''' error flags. It then builds either the cumulative document or the normal preview of the
    ''' return file. The order matters: the visibility flags are read before PrintDoc1 runs, and the
    ''' XML must be read before the LhNr lookup.
    ''' </summary>
    Private Sub FrmPrLA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim LaPerKeuze As String
        Dim NieuwKenmerk As String
        Dim MenuKnoppen As String

        Dim CR As Integer
        Dim ZoekVanaf As Integer

        Dim P4 As Integer
        Dim P3 As Integer
        Dim KnopKleur As Integer

        Dim waarschuwing As String

        Try
            Try
                ' A failed BringToFront is ignored so that loading can continue.
                Me.BringToFront()
            Catch ex As Exception
                ' bringtofront mislukt, dus volgende bewerkingen afmaken en na FatP door klikken
            End Try

            ErBnaam = ""
            Fase = 0

            ' Hiding these two buttons only lasts in the branches below that do not set them
            ' visible again. The final Else of the error check shows them again, but it keeps
            ' cmdEmail and cmdWebLA hidden for "72" and "73".
            If instellingen.keuzeMenu = "77" Then
                cmdXmlBapi.Visible = False
                cmdLis.Visible = False
            End If

            SepaBetaalDd = Date.Now.ToString("dd-MM-yyyy")

            ' Fase records the step reached during loading. Each catch block sets ErModule and
            ' then hands over to ErPres.
            Fase = 3 ''settings lezen ################################################
            SetToolTips()

            Fase = 5

            ReportFunctions.SetPreviewControlButtons(Prev)

            LogiSal.GeneralFunctions.GetReportPosition(Me) ''vorige keer afgesloten positie ophalen in mol. variabelen

            reportItems = ReportFunctions.GetReportDefaultItems()

            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 7
            ' Each label ends with a space, so adding Jaar gives a title such as "Loonaangifte "
            ' followed by the year.
            If LaPaKeuze = "72" Then
                LaPerKeuze = "Loonaangifte naar pensioenfonds Recreatie "
            ElseIf LaPaKeuze = "73" Then

                LaPerKeuze = "Loonaangifte naar Bakkerspensioen "
            Else '''Of 77 voor Horeca
                If LaPaKeuze = "77" Then
                    LaPerKeuze = "Loonaangifte voor Horeca "
                Else '''of pensioenfonds Horeca ongewijzigd
                    LaPerKeuze = "Loonaangifte "
                End If
            End If

            Me.Text = LaPerKeuze + Jaar

            Fase = 9
            If LaPaKeuze = "72" Or LaPaKeuze = "73" Then
                cmdEmail.Visible = False
                cmdWebLA.Visible = False
            End If

            Fase = 123

            MenuKnoppen = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based. For "/KNO255/", InStr gives 1, so P3 = 4.
            ' P4 = 8, the next "/". Substring(4, 8 - 4 - 1) then returns "255", the digits between
            ' the tag and the slash.
            P3 = InStr(MenuKnoppen, "/KNO", CompareMethod.Binary) + 3
            P4 = InStr(P3 + 1, MenuKnoppen, "/", CompareMethod.Binary)
            KnopKleur = ConvertToInt32(MenuKnoppen.Substring(P3, P4 - P3 - 1))

            If KnopKleur = 123456 Then ' 123456 omdat er geen of niet geldig menunummer is opgegeven
                ' The same parse is repeated for the "/LOA" entry when the "/KNO" value is the
                ' 123456 placeholder.
                P3 = InStr(MenuKnoppen, "/LOA", CompareMethod.Binary) + 3
                P4 = InStr(P3 + 1, MenuKnoppen, "/", CompareMethod.Binary)
                KnopKleur = ConvertToInt32(MenuKnoppen.Substring(P3, P4 - P3 - 1)) 'this screen is a submenu for loonaangifte
            End If

            ' gelijkschakelen van iconen in button van afdrukscherm met de rest
            cmdPrint.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            ' Each button gets the same OLE colour value converted by ColorTranslator.FromOle, so
            ' all buttons on this form share one colour.
            cmdSetup.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdPDF.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdEmail.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdTerug.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            CmdEinde.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            btnSepa.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdXmlBapi.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdLis.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdXml.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdCentraal.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)
            cmdWebLA.BackColor = System.Drawing.ColorTranslator.FromOle(KnopKleur)

            Fase = 129
            ' The form and every panel and toolbar of the preview control are set to white. This
            ' keeps the preview background the same across its parts.
            Me.BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White


            ' These flags must already be set when the form loads. The first matching branch wins,
            ' so FataalFout takes priority over TellingFout, and so on down the list.
            If FataalFout = True Then
                Fase = 4
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                cmdEmail.Visible = False
            ElseIf TellingFout = True Then ''enige echte fout is Telfout
                Fase = 6
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                cmdEmail.Visible = False
            ElseIf CumulatiefLA = True Then
                cmdXml.Visible = False
                cmdCentraal.Visible = False
                cmdWebLA.Visible = False
                cmdLis.Visible = False
                cmdXmlBapi.Visible = False
                cmdEmail.Visible = False
                cmdTerug.Visible = False
            ElseIf VanHist = True Then 'originele afdrukken
                Fase = 8
            Else
                ' Only the branch with no errors, not cumulative and not from history, makes the
                ' send buttons visible; cmdEmail and cmdWebLA stay hidden for "72" and "73".
                cmdXmlBapi.Visible = True
                cmdXml.Visible = True
                cmdCentraal.Visible = True
                cmdEmail.Visible = LaPaKeuze <> "72" And LaPaKeuze <> "73"
                cmdWebLA.Visible = LaPaKeuze <> "72" And LaPaKeuze <> "73"
                cmdLis.Visible = True
            End If
            Fase = 10

            ' These totals are reset before either print routine runs.
            ETIngLbPh = 0
            ETPrWaoAof = 0
            ETPrWgaWhk = 0
            ETPrAwf = 0
            ETPrWgf = 0
            ETBijdrZvw = 0

            WgIngLbPh = 0
            WgPrWaoAof = 0
            WgPrWgaWhk = 0
            WgPrAwf = 0
            WgPrWgf = 0
            ETBijdrZvw = 0
            WgWghZvw = 0
            WgBijdrZvw = 0

            ' The cumulative document is printed on its own path and loading stops here. No XML is
            ' read, no payment reference is checked and no error message is shown.
            If ModLA.CumulatiefLA = True Then 'nov - dec
                PrintCumlaDoc()
                Exit Sub
            End If

            Fase = 106
            ErBnaam = AangifteZien
            ' The return file named in AangifteZien is loaded before any lookup in Ber.
            ModLA.LeesXML(ErBnaam, False)


            'Controlegegevens<LhNr>

            Fase = 110
            Oude = "Geen LH nummer aangetroffen in bestand"
            ' A positive result is used as the index into Ber of the line that holds the tag. P1
            ' and P2 are then read as the start and end positions of the value inside that line.
            CR = ModLA.ZoekInX("<LhNr>", 1, BerLaatste)
            If CR > 0 Then
                Oude = Mid(Ber(CR), P1, P2 - P1)
                Lhnrtje = Oude ''is voor SEPA nodig indien 0 bedragen

            End If

            ' When the tag is missing, the "not found" text stays in Oude and becomes BetKenmerk.
            ' It is then compared with the newly calculated reference.
            BetKenmerk = Oude
            Betaalkenmerk() 'routine kan bedrijf en werknemers tellen
            NieuwKenmerk = BetaalkenmerkNieuw(XKenmerk)
            ' The payment reference read from the file is checked against the one recalculated by
            ' BetaalkenmerkNieuw. A mismatch only shows a message; loading goes on.
            If BetKenmerk <> NieuwKenmerk Then
                MessageBox.Show(BetKenmerk + " ongelijk aan nieuwe = " + NieuwKenmerk + " Vriendelijk verzoek dit te melden aan de helpdesk. ")
            End If

            Fase = 120
            ' The search is case-insensitive because of UCase. When "SALARIS" starts at position
            ' 10, ZoekVanaf becomes 16, the position of its last letter. When it is absent, the
            ' search starts at 1.
            ZoekVanaf = InStr(UCase(AangifteZien), "SALARIS")
            If ZoekVanaf < 1 Then
                ZoekVanaf = 1
            Else
                ZoekVanaf = ZoekVanaf + 6 'zet na SALARIS of ja/nee
            End If

            Fase = 208
            ' Unlike the search above, this one is case-sensitive. The first "LA" from ZoekVanaf
            ' onward is used.
            P4 = InStr(ZoekVanaf, AangifteZien, "LA") ''1e keer de zoektekst
            If P4 > 0 And P4 < Len(AangifteZien) - 2 Then
                ' The two characters four and five positions after the start of "LA" are read. If
                ' "LA" starts at 20, these are characters 24 and 25. Only the value "98" sets
                ' JopBel.
                Oude = Mid(AangifteZien, P4 + 4, 2)
                If Oude = "98" Then
                    JopBel = True
                End If
            End If

            Fase = 212
            PrintDoc1()

            ' Clearing these flags after PrintDoc1 changes the message choice below and the
            ' reminder on closing. Button visibility was already set earlier in this method and is
            ' not changed.
            If JopBel = True Then
                VermoedFout = False
                TellingFout = False
            End If

            waarschuwing = ""
            If Mid(WG(40) + "          ", 19, 1) = "2" And FataalFout = False And VermoedFout = False Then
                waarschuwing = Chr(13) + Chr(13)
                waarschuwing = waarschuwing + "U heeft het printen van de werknemersspecificatie onderdrukt."
                waarschuwing = waarschuwing + Chr(13)
                waarschuwing = waarschuwing + "Hierdoor is niet gecontroleerd op mogelijke verschillen in de totalen."
                waarschuwing = waarschuwing + Chr(13)
                waarschuwing = waarschuwing + "De kans daarop is heel klein maar toch neemt u hiermee een risico."
                MessageBox.Show(waarschuwing)
            End If

            ' Below, no message is shown when there are no errors, when there is a fatal or counting
            ' error, or for a print from history. The suspected-error warning appears only when
            ' VermoedFout is the single flag set.
            If VanHist = False And FataalFout = False And VermoedFout = False And TellingFout = False Then
                Fase = 350
            ElseIf VanHist = False And FataalFout = False And VermoedFout = True And TellingFout = False Then
                Fase = 360
                Oude = "Er zijn vermoedelijk fouten geconstateerd en die staan op de print."
                Oude = Oude + Chr(13)
                Oude = Oude + "Toch kunt u het bestand met de loonaangifte maken als u dat beslist wenst. Klik dan op de knop XML."
                Oude = Oude + Chr(13)
                Oude = Oude + "Wij adviseren u evenwel om de fouten te herstellen."
                MessageBox.Show(Oude)
            Else
                Fase = 370
            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormLoad"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub
    Private Sub FrmPrLA_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Fase = 2
            ' Every activation of the form sets the cursor back to the default arrow.
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FormActivated"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub
    Private Sub FrmPrLA_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            Fase = 0
            ErBnaam = ""

            ' ReportFunctions resizes the preview control to fit the new form size each time the
            ' form is resized.
            ReportFunctions.SetPreviewControlSize(Prev, Me)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - FrmPrLA_Resize"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub
End Class
