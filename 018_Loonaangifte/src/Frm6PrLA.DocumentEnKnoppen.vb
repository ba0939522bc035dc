Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports System.Drawing.Printing


Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the full return report for one period from the shared Ber lines, up to index
    ''' BerLaatste. Every block is placed at "prev.bottom + …", so each sits below the one before
    ''' it. The order of the calls below is therefore the order of the printed sections.
    ''' </summary>
    Private Sub PrintDoc1()

        Try

            ' Clears the shared ErBnaam and Fase values before any work; later steps overwrite
            ' Fase with a new stage number.
            LogiSal.GeneralFunctions.ErBnaam = ""
            LogiSal.GeneralFunctions.Fase = 0

            CP.DefaultUnit = UnitTypeEnum.Mm
            LogiSal.GeneralFunctions.Fase = 711

            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "Loonaangifte"

            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkOnly
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = PaperKind.A4

            LogiSal.GeneralFunctions.Fase = 5

            ' Finds the opening and closing TijdvakAangifte lines. The closing search starts at
            ' TA1, so a closing tag that comes before the opening tag is not matched. The code
            ' treats a result of 0 as not found.
            TA1 = ZoekInX("<TijdvakAangifte>", 1, LogiSal.GeneralFunctions.BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, LogiSal.GeneralFunctions.BerLaatste)

            LogiSal.GeneralFunctions.Fase = 7
            LogiSal.GeneralFunctions.GetHeaderFooterGegevens(LogiSal.GeneralFunctions.Kop, False)

            ' The header and footer must be set on CP before any body content is added.
            ReportFunctions.SetHeaderFooter(CP, reportItems, LogiSal.GeneralFunctions.Kop, Nothing)

            PrintKopTabel()
            PrintLegeHoogteMM(10)

            ' The totals and specification sections are added only when both tags were found. The
            ' per-employee table, the corrections and the differences are still printed when they
            ' are missing.
            If (TA1 <> 0) And (TA2 <> 0) Then

                PrintTabelTotaalTeBetalen()

                ' Looks for a correction block anywhere after the return's opening tag. Finding
                ' one only changes the caption wording, which marks the specification as excluding
                ' corrections.
                Dim LBCorr As Integer = ZoekInX("<TijdvakCorrectie>", TA1, LogiSal.GeneralFunctions.BerLaatste)

                Dim RT As RenderText = New RenderText(CP)
                With RT
                    .Y = "prev.bottom + 10mm"
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    If LBCorr = 0 Then    ' Alleen Bericht Aangifte
                        .Text = "Hieronder volgt een specificatie:"
                    Else
                        .Text = "Hieronder volgt een specificatie (excl correcties):"
                    End If
                End With
                CP.Body.Children.Add(RT)

                PrintTabelCollectiefGrondslagen(TA1, TA2)
                PrintTabelCollectiefLoonheffingen(TA1, TA2)
                PrintTabelEindHefAfdVerm(TA1, TA2)


                PrintTabelCorrectieTotalen()

                Dim RT2 As RenderText = New RenderText(CP)
                With RT2
                    .Y = "prev.bottom + 10mm"
                    .X = "20mm"
                    .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                    .Style.FontBold = True
                    .Text = "Aangegeven bedragen per werknemer van dit tijdvak:                     " & _
                            "Verz = Wao/WW/ZW/Zvw. K=ZvwNormaal M=ZvwLaag N=ZvwBeide"
                End With
                CP.Body.Children.Add(RT2)

            End If

            ' Called with TA1 and TA2 even when one of them is 0, because this call sits outside
            ' the If block.
            PrintTabelPerWerknemer(TA1, TA2)

            If IntrekkingenInAangiftetijdvak Then
                PrintTabelIntrekkingen(TA1, TA2)
            End If

            ' Starts the correction search one line past the closing return tag, so the main
            ' period is not printed again as a correction.
            PrintCorrecties(TA2 + 1)
            PrintTabelVerschillen()
            PrintTabelFoutmeldingen()

            ' Generate lays out everything added above. It must come last, or later additions
            ' would not appear in the preview or in exports.
            CP.Generate()

            ' Oude holds the "FouteBoel" marker when differences were found. It is overwritten
            ' with the message text, so a later run of this check no longer matches unless Oude is
            ' set to the marker again. The message is not shown on a second pass or for an annual
            ' statement (JopBel).
            If LogiSal.GeneralFunctions.Oude = "FouteBoel" And Tweedekeer = False And JopBel = False Then
                LogiSal.GeneralFunctions.Oude = "Er zijn verschillen geconstateerd in de tellingen."
                LogiSal.GeneralFunctions.Oude += vbCr
                LogiSal.GeneralFunctions.Oude += "Er wordt onderaan een blok met verschillen geprint."
                LogiSal.GeneralFunctions.Oude += vbCr
                LogiSal.GeneralFunctions.Oude += "Raadpleeg Renvofen 088-1234567."

                MessKop = "Foutmelding"
                MessBody = LogiSal.GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintDoc1"
            LogiSal.GeneralFunctions.ErPres()
        End Try


    End Sub
    ''' <summary>
    ''' Builds the cumulative annual overview instead of the single-period return. It uses the same
    ''' page setup and header and footer as PrintDoc1, followed by its own fixed order of sections.
    ''' </summary>
    Private Sub PrintCumlaDoc()

        Try

            LogiSal.GeneralFunctions.ErBnaam = ""
            LogiSal.GeneralFunctions.Fase = 0

            CP.DefaultUnit = UnitTypeEnum.Mm
            LogiSal.GeneralFunctions.Fase = 5

            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "Loonaangifte"

            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkOnly
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = PaperKind.A4


            LogiSal.GeneralFunctions.Fase = 7
            LogiSal.GeneralFunctions.GetHeaderFooterGegevens(LogiSal.GeneralFunctions.Kop, False)

            ReportFunctions.SetHeaderFooter(CP, reportItems, LogiSal.GeneralFunctions.Kop, Nothing)

            ' When the first character of WG(21) is not "0", the thirteen entries vla(0)..vla(12)
            ' are copied into tijdVak(1)..tijdVak(13), shifted up by one index. For example,
            ' vla(0) becomes tijdVak(1) and vla(12) becomes tijdVak(13).
            If Not LogiSal.GeneralFunctions.WG(21).Substring(0, 1) = "0" Then
                For k As Integer = 0 To 12
                    tijdVak(k + 1) = vla(k)
                Next
            End If

            PrintCumlaKop()


            PrintCumlaTabelCumulatievenPerWerkn()
            PrintCumlaTabelTotalenPerSoort()

            PrintCumlaTabelEindheffing()
            PrintCumlaTabelAfdrachtverminderingen()

            ' The matrix and totals come after the per-employee and per-type sections. Because of
            ' the prev.bottom placement, reordering these calls reorders the printed pages.
            PrintCumlaTabelMatrix()
            PrintCumlaTabelTotalen()

            PrintCumlaTabelSpecLa()

            CP.Generate()

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintCumlaDoc"
            LogiSal.GeneralFunctions.ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Prints every TijdvakCorrectie block found from line XcB onward. Each block gets a caption,
    ''' the collective tables and the per-employee and withdrawal tables.
    ''' </summary>
    Private Sub PrintCorrecties(ByVal XcB As Integer)

        Try

            Dim ZoekVanaf As Integer = XcB
            JeBentInPrintCorr = True

            ' Each pass handles one block, then moves ZoekVanaf past its closing tag. The loop
            ' ends when no further opening tag (Co1 = 0) or closing tag (Co2 = 0) is found.
            Do

                Co1 = ZoekInX("<TijdvakCorrectie>", ZoekVanaf, LogiSal.GeneralFunctions.BerLaatste)
                Co2 = ZoekInX("</TijdvakCorrectie>", Co1, LogiSal.GeneralFunctions.BerLaatste)

                If Co1 > 0 And Co2 > 0 Then

                    ' Searches for the period start and end dates only between the block's own
                    ' tags, so dates from a neighbouring block are never picked up.
                    Z1 = ZoekInX("<DatAanvTv>", Co1, Co2)
                    Z2 = ZoekInX("<DatEindTv>", Co1, Co2)
                    ' This default caption is used when the block has no period dates.
                    LogiSal.GeneralFunctions.Oude = "Correctie: Geen tijdvak gevonden."
                    Oude2 = "Correctie tijdvak:"

                    If Z1 > 0 And Z2 > 0 Then
                        ' Takes the text from position P1 up to just before P2 in each date line.
                        ' For example, with P1 = 12 and P2 = 22, Mid returns the 10 characters
                        ' starting at position 12. P1 and P2 are shared values that are not set in
                        ' this method.
                        LogiSal.GeneralFunctions.Oude = "Correctie tijdvak: " & _
                            Mid(LogiSal.GeneralFunctions.Ber(Z1), P1, P2 - P1) & " tm " & Mid(LogiSal.GeneralFunctions.Ber(Z2), P1, P2 - P1)
                    End If
                    ' For an annual statement the caption is replaced by the "Jaarloonopgaaf"
                    ' form, even when dates were found.
                    If JopBel Then
                        Oude2 = "Jaarloonopgaaf "

                        LogiSal.GeneralFunctions.Oude = "Jaarloonopgaaf: " & _
                            Mid(LogiSal.GeneralFunctions.Ber(Z1), P1, P2 - P1) & " tm " & Mid(LogiSal.GeneralFunctions.Ber(Z2), P1, P2 - P1)
                    End If


                    Dim RT As RenderText = New RenderText(CP)
                    With RT
                        .Y = "prev.bottom + 10mm"
                        .X = "20mm"
                        .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                        .Style.FontBold = True
                        .Text = LogiSal.GeneralFunctions.Oude
                    End With
                    CP.Body.Children.Add(RT)

                    ' Uses the same table routines as the main return, limited to the lines
                    ' between Co1 and Co2.
                    PrintTabelCollectiefGrondslagen(Co1, Co2)
                    PrintTabelCollectiefLoonheffingen(Co1, Co2)
                    PrintTabelEindHefAfdVerm(Co1, Co2)

                    Dim RT2 As RenderText = New RenderText(CP)
                    With RT2
                        .Y = "prev.bottom + 10mm"
                        .X = "20mm"
                        .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                        .Style.FontBold = True
                        .Text = "Aangegeven bedragen per werknemer van het correctie-tijdvak:"
                    End With
                    CP.Body.Children.Add(RT2)

                    PrintTabelPerWerknemer(Co1, Co2)
                    ' Unlike the main period, withdrawals are always printed for a correction
                    ' block; IntrekkingenInAangiftetijdvak is not checked here.
                    PrintTabelIntrekkingen(Co1, Co2)
                End If

                ' Moving past Co2 ensures the next search finds the following block rather than
                ' the same one again.
                ZoekVanaf = Co2 + 1

            Loop Until Co1 = 0 Or Co2 = 0

            JeBentInPrintCorr = False

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - DoeCorrecties"
            LogiSal.GeneralFunctions.ErPres()
        End Try


    End Sub



    ''' <summary>
    ''' Adds vertical white space by placing a render text that contains only a carriage return Milm
    ''' millimetres below the previous object. For example, Milm = 10 gives the position
    ''' "prev.bottom + 10mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try

            Dim RT As RenderText = New RenderText(CP)
            With RT
                .Y = "prev.bottom + " & Milm.ToString & "mm"
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(RT)

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - PrintLegeHoogteMM"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click


        Try

            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = ""

            ' The button is disabled and a wait cursor is shown before printing, and Refresh
            ' paints both changes first, because Print runs synchronously on the UI thread.
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()

            CP.Print()

            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdPrint_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the print dialog for CP, so the user can choose a printer and settings before
    ''' printing. The button is disabled while the dialog is open.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()

            CP.PrintDialog()

            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdSetup_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Saves CP as a PDF. The default file name is WgNr + "Loonaangifte" + XmlAangTijdvak + ".pdf".
    ''' The starting folder is WG(36) if it exists and "C:\" otherwise. A user password is added
    ''' depending on the saved settings or on the password dialog.
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click

        Try
            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = LogiSal.GeneralFunctions.WgNr & "Loonaangifte" & XmlAangTijdvak & ".pdf"

            LogiSal.GeneralFunctions.Fase = 3

            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = LogiSal.GeneralFunctions.ErBnaam

            LogiSal.GeneralFunctions.Fase = 4

            If System.IO.Directory.Exists(LogiSal.GeneralFunctions.WG(36)) = True Then
                SaveFileDialog1.InitialDirectory = LogiSal.GeneralFunctions.WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            ' Pads a copy of WG(40) to at least 40 characters before reading its 40th character,
            ' so the Substring cannot fail on a short settings string. Only the dialog title
            ' depends on this check.
            If (LogiSal.GeneralFunctions.WG(40) & Space(40)).Substring(39, 1) = "1" And Not LogiSal.GeneralFunctions.WG(39).Trim = "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If
            LogiSal.GeneralFunctions.Fase = 5
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

                Me.Cursor = Cursors.WaitCursor

                LogiSal.GeneralFunctions.Fase = 10

                Dim MetPdfWw As Boolean = False

                Dim Ww As String = LogiSal.GeneralFunctions.WG(39)

                ' From here WG(40) itself is padded, so every later Substring(39, 1) is within
                ' range. For example, a 10-character value becomes 50 characters.
                If LogiSal.GeneralFunctions.WG(40).Length < 40 Then LogiSal.GeneralFunctions.WG(40) += Space(40)

                ' A "1" in position 40 means the user is not asked for a password. The stored
                ' password in WG(39) is then used, and it protects the PDF only when it is not
                ' blank.
                If LogiSal.GeneralFunctions.WG(40).Substring(39, 1) = "1" Then
                    If LogiSal.GeneralFunctions.WG(39).Trim = "" Then
                        MetPdfWw = False
                    Else
                        MetPdfWw = True
                    End If
                Else
                    ' ---------- Vraagbox ----------------------------------------------
                    Dim WwBox As New LogiSal.frm_PdfWachtwoord

                    LogiSal.GeneralFunctions.Fase = 12
                    WwBox.txtWw.Text = LogiSal.GeneralFunctions.WG(39).Trim

                    WwBox.ShowDialog()

                    Dim NaarWgSchr As Boolean = False

                    Dim Antw As String = "0"
                    ' The checkbox is converted to the same "0"/"1" flag that is stored at
                    ' position 40.
                    If WwBox.ChkNietVragen.Checked Then Antw = "1"

                    ' WG(40) is rewritten and marked for saving only when the flag differs from
                    ' the stored one, so unchanged settings are not written back.
                    If Not LogiSal.GeneralFunctions.WG(40).Substring(39, 1) = Antw Then
                        LogiSal.GeneralFunctions.WG(40) = LogiSal.GeneralFunctions.VervangDeelString(LogiSal.GeneralFunctions.WG(40), 40, Antw)
                        NaarWgSchr = True
                    End If


                    ' The new password is stored only when it differs from the saved one and the
                    ' save box is ticked. In every other case the settings are written only if the
                    ' flag changed, so SchrijfWgStam runs at most once.
                    If Not WwBox.txtWw.Text.Trim = LogiSal.GeneralFunctions.WG(39).Trim And WwBox.chkOpslaan.Checked Then
                        LogiSal.GeneralFunctions.WG(39) = WwBox.txtWw.Text.Trim
                        LogiSal.GeneralFunctions.SchrijfWgStam()
                    Else
                        If NaarWgSchr Then        ' alleen optie gewijzigd
                            LogiSal.GeneralFunctions.SchrijfWgStam()
                        End If
                    End If

                    ' Any non-blank password typed in the dialog protects this export, even if it
                    ' was not saved. For example, with the flag "0", typing "abc" without ticking
                    ' save leaves WG(39) unchanged but still protects the PDF with "abc".
                    If Not WwBox.txtWw.Text.Trim = "" Then
                        LogiSal.GeneralFunctions.Fase = 16
                        MetPdfWw = True
                        Ww = WwBox.txtWw.Text.Trim
                    End If
                    WwBox.Dispose()
                End If

                If MetPdfWw Then

                    LogiSal.GeneralFunctions.Fase = 18
                    ' The protected export blocks editing of content and annotations but allows
                    ' copying. ShowOptions is False so the exporter's options dialog is not shown.
                    Dim Exporter1 As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)

                    Exporter1.Document = CP

                    Exporter1.Security.UserPassword = Ww
                    Exporter1.Security.AllowEditContent = False
                    Exporter1.Security.AllowEditAnnotations = False
                    Exporter1.Security.AllowCopyContent = True
                    Exporter1.ShowOptions = False
                    Exporter1.Export(SaveFileDialog1.FileName)
                Else
                    LogiSal.GeneralFunctions.Fase = 27

                    LogiSal.GeneralFunctions.ErBnaam = SaveFileDialog1.FileName

                    LogiSal.GeneralFunctions.Fase = 29
                    ' Without a password the document is exported directly to the chosen file
                    ' name, which is also kept in ErBnaam.
                    CP.Export(LogiSal.GeneralFunctions.ErBnaam)
                End If

                LogiSal.GeneralFunctions.Pause(2)
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdPDF_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try


    End Sub
    ''' <summary>
    ''' When the form was opened from history (VanHist) it only closes. Otherwise the
    ''' employer-selection form is shown first, so the user does not end up with no open form.
    ''' </summary>
    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        If VanHist Then
            Me.Close()
        Else
            Frm0WgKies.Show()
            Me.Close()
        End If
    End Sub


    Private Sub FrmPrLA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Exports CP to a fixed PDF path in the employer's folder, using the same password rules as
    ''' the PDF button. It then writes a mail request addressed to WG(10) and starts LogiMail.exe
    ''' with the login name.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Try
            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = ""

            LogiSal.GeneralFunctions.Fase = 10

            Dim MetPdfWw As Boolean = False

            Dim Ww As String = LogiSal.GeneralFunctions.WG(39)

            If LogiSal.GeneralFunctions.WG(40).Length < 40 Then LogiSal.GeneralFunctions.WG(40) += Space(40)

            If LogiSal.GeneralFunctions.WG(40).Substring(39, 1) = "1" Then
                If LogiSal.GeneralFunctions.WG(39).Trim = "" Then
                    MetPdfWw = False
                Else
                    MetPdfWw = True
                End If
            Else
                ' ---------- Vraagbox ----------------------------------------------
                Dim WwBox As New LogiSal.frm_PdfWachtwoord

                LogiSal.GeneralFunctions.Fase = 12
                WwBox.txtWw.Text = LogiSal.GeneralFunctions.WG(39).Trim

                WwBox.ShowDialog()

                Dim NaarWgSchr As Boolean = False

                Dim Antw As String = "0"
                If WwBox.ChkNietVragen.Checked Then Antw = "1"

                If Not LogiSal.GeneralFunctions.WG(40).Substring(39, 1) = Antw Then
                    LogiSal.GeneralFunctions.WG(40) = LogiSal.GeneralFunctions.VervangDeelString(LogiSal.GeneralFunctions.WG(40), 40, Antw)
                    NaarWgSchr = True
                End If


                If Not WwBox.txtWw.Text.Trim = LogiSal.GeneralFunctions.WG(39).Trim And WwBox.chkOpslaan.Checked Then
                    LogiSal.GeneralFunctions.WG(39) = WwBox.txtWw.Text.Trim
                    LogiSal.GeneralFunctions.SchrijfWgStam()
                Else
                    If NaarWgSchr Then        ' alleen optie gewijzigd
                        LogiSal.GeneralFunctions.SchrijfWgStam()
                    End If
                End If

                If Not WwBox.txtWw.Text.Trim = "" Then
                    LogiSal.GeneralFunctions.Fase = 16
                    MetPdfWw = True
                    Ww = WwBox.txtWw.Text.Trim
                End If
                WwBox.Dispose()
            End If

            Dim MailList As New List(Of LogiSal.objMailGegevens)
            Dim MailItem As New LogiSal.objMailGegevens

            LogiSal.GeneralFunctions.Fase = 10
            ' The file name is fixed per employer, so each e-mail export overwrites the previous
            ' one. An annual statement (JopBel) uses the "Jaarloonopgaaf" name instead.
            Dim PdfNaam As String = LogiSal.GeneralFunctions.Pad & LogiSal.GeneralFunctions.WgNr & "\LMail" & LogiSal.GeneralFunctions.WgNr & "Loonaangifte.pdf"
            If JopBel Then
                PdfNaam = LogiSal.GeneralFunctions.Pad & LogiSal.GeneralFunctions.WgNr & "\LMail" & LogiSal.GeneralFunctions.WgNr & "Jaarloonopgaaf.pdf"
            End If

            If MetPdfWw Then

                LogiSal.GeneralFunctions.Fase = 18
                Dim Exporter1 As PdfExporter = TryCast(ExportProviders.PdfExportProvider.NewExporter(), PdfExporter)

                Exporter1.Document = CP

                Exporter1.Security.UserPassword = Ww
                Exporter1.Security.AllowEditContent = False
                Exporter1.Security.AllowEditAnnotations = False
                Exporter1.Security.AllowCopyContent = True
                Exporter1.ShowOptions = False
                Exporter1.Export(PdfNaam)
            Else
                CP.Export(PdfNaam, True)
            End If

            MailItem.Email = LogiSal.GeneralFunctions.WG(10).Trim
            MailItem.Onderwerp = "Loonaangifte "
            MailItem.BodyTekst = "Bijgaand uw " & MailItem.Onderwerp.ToLower

            MailItem.listAttachments.Add(PdfNaam)
            ' CheckBijlages runs only after the attachment has been added to the list.
            MailItem.CheckBijlages()

            MailList.Add(MailItem)
            ' The mail list is written to a file under the login name before the mail program
            ' starts, and that same login name is passed to LogiMail.exe as its argument.
            MailItem.WriteFile(MailList, LogiSal.objMailGegevens.eOptie.File, LogiSal.GeneralFunctions.gebruiker.loginNaam)

            LogiSal.GeneralFunctions.Fase = 30
            LogiSal.GeneralFunctions.ErBnaam = LogiSal.GeneralFunctions.Pad & "LogiMail.exe"
            System.Diagnostics.Process.Start(LogiSal.GeneralFunctions.ErBnaam, LogiSal.GeneralFunctions.gebruiker.loginNaam)

        Catch EX As Exception
            LogiSal.GeneralFunctions.ErModule = "Loonaangifte-frm_6PrLA-cmd_Email_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXml.Click
        Try
            ' Saves the XML to the WG(36) folder, which is also the default folder for PDF saving.
            XmlOpslaanOpSchijf(LogiSal.GeneralFunctions.WG(36))
        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - cmdXml_Click"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the same nine buttons that KnoppenNietZichtbaar hides. The print, setup and PDF
    ''' buttons are not part of this set, so their visibility never changes here. cmdEmail and
    ''' cmdWebLA stay hidden for "72" and "73", as the form load hid them.
    ''' </summary>
    Public Sub KnoppenZien()
        Try
            cmdLis.Visible = True
            cmdXml.Visible = True
            cmdCentraal.Visible = True
            cmdXmlBapi.Visible = True
            CmdEinde.Visible = True
            btnSepa.Visible = True
            cmdTerug.Visible = True
            cmdEmail.Visible = LaPaKeuze <> "72" And LaPaKeuze <> "73"
            cmdWebLA.Visible = LaPaKeuze <> "72" And LaPaKeuze <> "73"

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - KnoppenZien"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Hides the export, navigation and mail buttons, leaving only printing, printer setup and PDF
    ''' saving available.
    ''' </summary>
    Public Sub KnoppenNietZichtbaar()

        Try
            LogiSal.GeneralFunctions.ErBnaam = ""
            LogiSal.GeneralFunctions.Fase = 0

            cmdLis.Visible = False
            cmdXml.Visible = False
            cmdCentraal.Visible = False
            cmdXmlBapi.Visible = False
            CmdEinde.Visible = False
            btnSepa.Visible = False
            cmdTerug.Visible = False
            cmdWebLA.Visible = False
            cmdEmail.Visible = False

        Catch ex As Exception
            LogiSal.GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - KnoppenNietZichtbaar"
            LogiSal.GeneralFunctions.ErPres()
        End Try

    End Sub

End Class
