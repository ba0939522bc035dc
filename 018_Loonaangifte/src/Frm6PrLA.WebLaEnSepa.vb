Imports LogiSal

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

#Region "Events"
    Private Sub cmdWebLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWebLA.Click
        Try
            ' Demo and NUL versions stop here with a notice, before any question or file is made.
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                Resp = MsgBox(Oude, , "LogiSal Loonaangifte")
                Exit Sub
            End If

            ' The confirmation questions and XLHmaken run only for a return not opened from
            ' history, with no fatal or count errors and no XML made yet; in every other case the
            ' code goes straight to showing FrmPrWebLA.
            If VanHist = False And FataalFout = False And TellingFout = False And LaXmlGemaakt = False Then ' niet via de historie en geen fouten; 
                MessKop = "Loonaangifte via internet"
                MessBody = "Gaat u deze loonaangifte handmatig via het internet indienen?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If Antw = Windows.Forms.DialogResult.Yes Then
                    ' VermoedFout is cleared before the second question is asked, so that question
                    ' appears at most once even if the user answers No.
                    If VermoedFout = True Then
                        VermoedFout = False
                        Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                        Resp = MsgBox(Oude, MsgBoxStyle.YesNo, "LogiSal LA")
                        If Resp = MsgBoxResult.No Then Exit Sub
                    End If
                    Fase = 542
                    XLHmaken()
                Else
                    Exit Sub
                End If
            End If

            SjowLevNiet = True
            FrmPrWebLA.Show()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Frm6PrLA_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If
    End Sub

    Private Sub Frm6PrLA_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn = True Then
            ' A negative Delta means the wheel was turned toward the user, which zooms out; a
            ' Delta of zero or more zooms in.
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub


    Private Sub SetToolTips()
        Try
            'De tooltip creeeren en het controlobject opgeven.
            Dim toolT As New System.Windows.Forms.ToolTip
            toolT.SetToolTip(cmdXmlBapi, "Xml opslaan in map LogiPoort (menu Instellingen > gegevens Licentiehouder > onderin.")
            toolT.SetToolTip(cmdWebLA, "Specificatie ten behoeve van handmatige loonaangifte.")
            toolT.SetToolTip(cmdLis, "Xml doorsturen naar LIS = Loonaangifte Indien Service")
            toolT.SetToolTip(cmdXml, "Xml opslaan in de map Werkgever > Export > PDF (als aangegeven): " & WG(36))
            toolT.SetToolTip(cmdCentraal, "Xml opslaan in map menu Instellingen > Gegevens Licentiehouder (als aangegeven): " & LicGeg(18))
            toolT.SetToolTip(cmdEmail, "Email naar derden ")
            toolT.SetToolTip(btnSepa, "Maak SEPA bestand ")
        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLa - SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub btnSepa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSepa.Click
        Try
            ' The employer IBAN from WG(11) is trimmed and checked first, so an invalid IBAN stops
            ' the flow before the date prompt or any file is written.
            Dim IbanBeldienst As String = AddCharToString(WG(11), " ", 34, GeneralFunctions.StartPosition.Left, 0).Trim
            If CheckIban(IbanBeldienst, True) = False Then
                MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If JaarCorr Then
                MessageBox.Show("U kunt geen Sepa maken van een jaarcorrectie. U dient de aanslag of beschikking af te wachten.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Oude = ETotTeBetalen
            Oude = IbanBeldienstNorm
            Oude = BicBeldienstNorm
            Oude = BetKenmerk
            Oude = SepaBetaalDd
            ' A stored payment date in the past is replaced by today's date, so the prompt never
            ' offers a past date by default.
            If CDatum(SepaBetaalDd, "00/00/0000") < Date.Now Then
                SepaBetaalDd = Date.Now.ToString("dd-MM-yyyy")
            End If

            Dim FoutieveInvoer As Boolean = False
            ' FoutieveInvoer ends True only for accepted input: IsDate must hold and the text must
            ' be exactly 10 characters, e.g. 30-11-2021. An empty answer, which includes pressing
            ' Cancel in the InputBox, leaves the method. A rejected date shows a warning where OK
            ' asks again and Cancel leaves.
            Do
                MessBody = "Geef betaaldatum (DD-MM-JJJJ) "
                MessKop = "Sepa"
                InpBoxDefault = SepaBetaalDd
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw = "" Then
                    Exit Sub
                Else
                    If IsDate(InpBoxAntw) Then
                        FoutieveInvoer = True
                        If InpBoxAntw.Length <> 10 Then    '30-11-2021
                            FoutieveInvoer = False
                        End If
                    Else
                        FoutieveInvoer = False
                    End If
                End If
                '30-11-2021
                If FoutieveInvoer = False Then
                    MessBody = "Datum (notatie) fout"
                    MessKop = "Fout"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                    If Antw = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If

            Loop While FoutieveInvoer = False
            SepaBetaalDd = InpBoxAntw
            Dim LetsGo As Boolean = False
            Dim FlN As String = ""
            SaveFileDialog1.InitialDirectory = WG(36)
            SaveFileDialog1.Title = "Sepa bestand"
            SaveFileDialog1.Filter = "XML bestanden (*.XML)|*.XML"
            SaveFileDialog1.FilterIndex = 1
            ' The name combines WgNr with the day and month of the date, so 30-11-2021 gives
            ' "SEPA" & WgNr & "loonaangifte3011.XML". The substrings rely on the 10-character
            ' check above.
            SaveFileDialog1.FileName = "SEPA" & WgNr & "loonaangifte" & SepaBetaalDd.Substring(0, 2) & SepaBetaalDd.Substring(3, 2) & ".XML"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LetsGo = True
                FlN = SaveFileDialog1.FileName
                ErBnaam = FlN
            Else
                ' Cancelling the save dialog restores the cursor and ends without writing
                ' anything.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If LetsGo Then
                If MaakSepa(FlN, ETotTeBetalen, SepaBetaalDd, BetKenmerk) Then
                    Dim wwPdf As String
                    Fase = 10
                    Dim Zippen As Boolean = False
                    wwPdf = WG(39)
                    ' WG(40) is padded so that reading its 40th character (index 39) cannot run
                    ' past the end. A "1" there means the stored password in WG(39) is used
                    ' without asking, and a blank stored password then means no zip.
                    If WG(40).Length < 40 Then WG(40) &= Space(40)
                    If WG(40).Substring(39, 1) = "1" Then ' definitief wachtwoord
                        If wwPdf.Trim = "" Then
                            Zippen = False
                        Else
                            Zippen = True
                        End If
                    Else
                        ' The dialog starts with the stored password filled in, so its Bewaren box
                        ' only becomes enabled if the user types a different one.
                        Dim PdfWachtwoord As New frm_PdfWachtwoord
                        Fase = 12
                        PdfWachtwoord.lblVraag.Text = "Wilt u het bestand zippen en versleutelen met een wachtwoord?"
                        PdfWachtwoord.txtWw.Text = WG(39).Trim
                        PdfWachtwoord.ShowDialog()

                        Dim opslaanWachtwoord As Boolean = False
                        Dim NietMeerVragen = "0"
                        If PdfWachtwoord.ChkNietVragen.Checked = True Then NietMeerVragen = "1"
                        ' The "don't ask again" check box is compared with the same 40th character
                        ' of WG(40). opslaanWachtwoord records that the employer record must be
                        ' written back even when the password itself is unchanged.
                        If WG(40).Substring(39, 1) <> NietMeerVragen Then
                            WG(40) = VervangDeelString(WG(40), 40, NietMeerVragen)
                            opslaanWachtwoord = True
                        End If
                        'Als er een ander wachtwoord is ingevuld, dan opslaan indien aangevinkt
                        If PdfWachtwoord.txtWw.Text.Trim <> WG(39).Trim And PdfWachtwoord.chkOpslaan.Checked = True Then
                            ' A changed password is saved only when Bewaren was ticked. Either
                            ' way, a non-empty password typed in the dialog is still used for this
                            ' zip below.
                            WG(39) = PdfWachtwoord.txtWw.Text.Trim
                            SchrijfWgStam()
                            'anders kan het zijn dat alleen de instelling is gewijzigd niet meer vragen
                        ElseIf opslaanWachtwoord Then
                            SchrijfWgStam()
                        End If
                        If PdfWachtwoord.txtWw.Text.Trim <> "" Then
                            Fase = 16
                            Zippen = True
                            wwPdf = PdfWachtwoord.txtWw.Text.Trim
                        End If
                        PdfWachtwoord.Dispose()

                    End If
                    ' A zip is made only when zipping was chosen and a non-blank password is
                    ' known. Otherwise only the plain XML exists.
                    If Zippen = True And wwPdf.Trim <> "" Then
                        Fase = 500
                        Pause(1)
                        Fase = 501
                        Fase = 540 ' = vn Zip
                        Dim zipFile As New C1.C1Zip.C1ZipFile()
                        Fase = 550
                        ' The zip is placed next to the XML with the same base name. For example,
                        ' C:\Exp\SEPA12loonaangifte3011.XML gives Pad C:\Exp\, Nm
                        ' SEPA12loonaangifte3011 and zipNm C:\Exp\SEPA12loonaangifte3011.zip.
                        Dim pnt As Integer = FlN.LastIndexOf("\")
                        Dim p As Integer = FlN.LastIndexOf(".")
                        Dim Pad As String = FlN.Substring(0, pnt + 1)
                        Dim Nm As String = FlN.Substring(pnt + 1, p - (pnt + 1))
                        Dim zipNm As String = Pad & Nm & ".zip"
                        ErBnaam = zipNm
                        zipFile.Create(zipNm)
                        Fase = 552
                        ' The password is assigned before the XML entry is added. The XML file
                        ' itself stays on disk unencrypted, as the message below tells the user.
                        zipFile.Password = wwPdf.Trim
                        Fase = 554
                        zipFile.Entries.Add(FlN)
                        MessageBox.Show("Er zijn 2 bestanden opgeslagen: XML (zonder wachtwoord) en ZIP (met wachtwoord).", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Het Sepa bestand is gemaakt. " & FlN, "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - Frm6PrLa - btnSepa_Click"
            ErPres()
        End Try
    End Sub
#End Region

End Class
