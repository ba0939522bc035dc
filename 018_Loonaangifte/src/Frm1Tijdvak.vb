Imports LogiSal.GeneralFunctions


''' <summary>
''' The form keeps almost no state of its own. Load fills the three lists from the shared WG, XLHs,
''' tijdVak and vla arrays. cmdOK_Click and KnopOkClick then write the chosen period into shared
''' fields such as XmlAangTijdvak, AangifteTijdvak, JaarCorr and TeKorrigerenTV before the next form
''' opens. Every handler reports errors by setting ErModule and calling ErPres.
''' </summary>
Public Class Frm1Tijdvak

    ''' <summary>
    ''' Set by KnopOkClick when the user declines to go on. cmdOK_Click reads it to skip opening
    ''' Frm2Log1 and then resets it, so it never carries over to the next click.
    ''' </summary>
    Private StoppenReedsIngediend As Boolean

    ''' <summary>
    ''' KeyPreview is on, so this runs before the focused control sees the key.
    ''' </summary>
    Private Sub FrmTijdvak_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                ' Enter is turned into Tab to move focus to the next control, and SuppressKeyPress
                ' keeps the Enter from reaching the control itself.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Loonaangifte.htm")
            End If
        Catch ex As Exception
            ErModule = "LA(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmTijdvak_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim i, Index As Integer

            ' Fase is reassigned before each stage, so its value when the Catch block runs shows
            ' how far the load got.
            Fase = 2
            Oude = "Kies hier het aangiftetijdvak in de middelstekolom. "
            Oude += vbCr
            Oude += "In de linkerkolom kunt u zien welke aangiften reeds gemaakt zijn."
            Oude += vbCr
            Oude += "In de rechterkolom kunt u aangeven voor welke tijdvakken u een correctie mee wilt sturen."
            Oude += vbCr
            Oude += "Bijvoorbeeld wanneer u van de Belastingdienst een verplichting heeft gekregen. "
            Oude += vbCr
            Oude += "Als u zelf wijzigingen heeft aangebracht in de boekingen dan neemt LogiSal deze correcties automatisch mee."
            Oude += vbCr
            Oude += "Let op! Wanneer u bijvoorbeeld een geboortedatum aanpast selecteert u rechts alle tijdvakken."
            label3.Text = Oude
            Oude = ""
            Me.Text = "Loonaangifte " & WgNaam
            Fase = 4
            Bnaam = WgNr & "WG.dat"
            If CheckBestandOpen() Then
                QuitApplication()
            End If

            ' ErBnaam holds the full path of the employer file before it is read, so an error
            ' during LeesWgStam is reported against that file.
            ErBnaam = pad & WgNr & "\" & WgNr & "WG.dat"
            LeesWgStam()
            ' The employer record's field 21 must be at least 14 characters; its first character
            ' is read below as the period mode. A shorter value closes the module after clearing
            ' the open-module mark written under this user's login name.
            If WG(21).Length < 14 Then
                MessKop = "Bestandscontrole"
                MessBody = "Het werkgeversbestand lijkt niet correct. "
                MessBody += Environment.NewLine
                MessBody += "Loonaangifte wordt gesloten."
                MessBody += Environment.NewLine
                MessBody += "Ga naar Werkgever tab Loonaangifte en selecteer daar het aangiftetijdvak."

                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                QuitApplication()
            End If

            ReserveSRcodeVaststellen()
            Fase = 112
            LeesLoonKode(WgNr)

            Fase = 8
            Indexeer()
            VulTijdvakken()
            Fase = 19
            lstTV.Items.Clear()
            ' Index 0 is always the "nothing chosen" placeholder, so every later index is one
            ' higher than the period it shows.
            lstTV.Items.Add("Niets gekozen")

            ' Val of the first character picks the layout. Value 0, or a non-digit, lists
            ' tijdVak(1..12) at indexes 1 to 12 and the correction entry at 13. Any other value
            ' lists vla(0..12) at indexes 1 to 13 and the correction entry at 14.
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                '0 = door het jaar
                For i = 1 To 12
                    lstTV.Items.Add(tijdVak(i))
                Next
                lstTV.Items.Add("Correctie achteraf")
            Else
                '1 = periode
                For i = 0 To 12
                    lstTV.Items.Add(vla(i))
                Next
                lstTV.Items.Add("Correctie Achteraf")
            End If
            Fase = 131
            ' Characters 21-22 of each history record hold the period code and characters 23-26
            ' the storage sequence number. Each history entry is shown as its sequence number
            ' followed by the period text.
            For i = 1 To XLHlaatste
                ' Codes run back through the same mapping cmdOK_Click uses. In periodic mode, list
                ' index 1 is saved as 41 and shown here as vla(41 - 41) = vla(0).
                Index = ConvertToInt32(Mid(XLHs(i), 21, 2))
                Oude = Mid(XLHs(i), 23, 4) & " - "
                If Index = 91 Then
                    lstReeds.Items.Add(Oude & HJ(1))
                ElseIf Index = 92 Then
                    lstReeds.Items.Add(Oude & HJ(2))
                ElseIf Index > 90 Then
                    lstReeds.Items.Add(Oude & "Jaar(loonOpg)")
                ElseIf Index < 13 Then
                    lstReeds.Items.Add(Oude & tijdVak(Index))
                ElseIf Index < 80 Then
                    If Val(vla(Index - 40 - 1)) >= 0 And Val(vla(Index - 40 - 1)) < 14 Then
                        lstReeds.Items.Add(Oude & vla(Index - 40 - 1))
                    Else
                        lstReeds.Items.Add(Oude)
                    End If
                End If
            Next
            Fase = 132
            ' Year corrections (codes 80 to 89) go in a second pass, so they always appear after
            ' the other entries, labelled with code minus 80; for example, 83 gives "Jaarcorrectie
            ' 3".
            For i = 1 To XLHlaatste
                Index = ConvertToInt32(Mid(XLHs(i), 21, 2))
                If Index >= 80 And Index < 90 Then
                    Oude = Mid(XLHs(i), 23, 4) & " - "
                    lstReeds.Items.Add(Oude & "Jaarcorrectie " & Index - 80)
                End If
            Next
            Fase = 140
            ' Selecting the placeholder fires lstTV_SelectedIndexChanged, which empties and
            ' disables the correction list until a later period is chosen.
            lstTV.SelectedIndex = 0

        Catch Ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - FormLoad"
            ErPres()
        End Try
    End Sub
    '
    Sub KnopOkClick()
        Try
            Dim i, L As Integer
            Dim Gevonden As Boolean

            Fase = 3
            'Check of nieuw tijdvak al eerder is ingediend. Dat moet via Historie
            Gevonden = False
            For i = 1 To XLHlaatste
                ' This compares the code before any correction adjustment. For a correction entry
                ' it looks for 13 or 54, not for the last normal period.
                If Val(Mid(XLHs(i), 21, 2)) = Val(XmlAangTijdvak) Then
                    Gevonden = True
                    Exit For
                End If
            Next

            If Gevonden Then
                Gevonden = False
                ' In a series run nothing is asked. The period is marked fatal with a skip message
                ' instead.
                If LaSerie Then
                    LTe = "Dit tijdvak reeds ingediend. OVERGESLAGEN. "
                    L1Fataal = True
                Else
                    Oude = "Voor dit tijdvak is reeds een aangifte ingediend."
                    Oude += vbCr
                    Oude += "Als u doorgaat wordt het tijdvak in eerste instantie herrekend " &
                            "(op basis van de huidige boekingen) en kunt u dat printen."
                    Oude += vbCr
                    Oude += "U kunt daarna nog beslissen wat u wenst."
                    Oude += vbCr
                    Oude += "Wilt u doorgaan?"
                    MessKop = "Controle op Tijdvak"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.No Then
                        StoppenReedsIngediend = True
                        ' The code is cleared so nothing downstream uses the rejected period.
                        XmlAangTijdvak = ""
                        Exit Sub
                    End If
                End If
            End If
            Fase = 6
            'Bepaal het laatste opslag volgnummer
            L = 0
            ' The new number is one above the highest sequence number in the history, whatever its
            ' period.
            For i = 1 To XLHlaatste
                If Val(Mid(XLHs(i), 23, 4)) > L Then
                    L = ConvertToInt32(Mid(XLHs(i), 23, 4))
                End If
            Next
            ' Adding 10000 and taking the last four characters zero-pads the number. A highest
            ' value of 37 gives 10038, stored as "0038".
            L = 10000 + L + 1
            Oude = CStr(L)
            XOpslagVolgNr = Strings.Right(Oude, 4)
            Fase = 18
            'NIEUW TIJDVAK BEPALEN
            If LaSerie Then
                'Nu geen loonaangifte doen
            Else
                '0 = nu kiescorrecte periode
                AangifteTijdvak = lstTV.SelectedIndex - 1
            End If

            XMLBapi = True
            XMLmaken = True
            Officieel = True
            ' Only the correction entry starts with "Corr" in any case. It drops one more, so in
            ' year mode index 13 gives AangifteTijdvak 11.
            If UCase(Strings.Left(lstTV.Text, 4)) = "CORR" Then
                AangifteTijdvak = AangifteTijdvak - 1
                JaarCorr = True
            ElseIf UCase(Strings.Left(lstTV.Text, 10)) = "JAAR (CORR" Then
                AangifteTijdvak = AangifteTijdvak - 1
                JaarCorr = True
            Else
                JaarCorr = False
            End If


            If Not LaSerie Then
                If JaarCorr Then
                    'Geen correctie indien het laatste normale tijdvak (door het jaar/periode) nog niet is gemaakt
                    Oude = "12"
                    ' The last normal period is code 12 in year mode. In periodic mode it is code
                    ' 53, which is list index 13 (vla(12)) plus 40.
                    If Strings.Left(WG(21), 1) = "1" Then Oude = "53"
                    Fout = 1
                    For i = 1 To XLHlaatste
                        If Val(Mid(XLHs(i), 21, 2)) = Val(Oude) Then
                            Fout = 0
                        End If
                    Next
                    If Fout = 1 Then
                        Oude = "U dient eerst een normale aangifte voor het laatste tijdvak te maken "
                        Oude += "alvorens een correctie achteraf te kunnen maken."
                        Oude += vbCr
                        Oude += "Als u door gaat wordt dit beschouwd als een losse correctie. "
                        Oude += vbCr
                        Oude += "Wilt u doorgaan? "
                        MessKop = "Controle op tijdvak"
                        MessBody = Oude
                        ' No is the default button, so pressing Enter cancels the correction when
                        ' the last normal return is missing.
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                               MessageBoxDefaultButton.Button2)
                        If Antw = DialogResult.No Then
                            StoppenReedsIngediend = True
                            Exit Sub
                        End If

                    End If
                End If

                'Bij het laatste kwartaal van het jaar kan alleen nog maar een correctie gekozen worden
                'Als correctie op het laatste tijdvak van het jaar
                If JaarCorr Then
                    Oude = "In de correctie worden geen totaalbedragen vermeld."
                    Oude += vbCr
                    Oude += "Nadat u deze correctie hebt gemaakt en afgesloten"
                    Oude += vbCr
                    Oude += "gaat u weer naar Loonaangifte en kiest dan voor Historie."
                    Oude += vbCr
                    Oude += "Als u dan klikt op de net gemaakte correctie dan kunt u de"
                    Oude += vbCr
                    Oude += "bedragen zien die moeten worden betaald/ontvangen."
                    MessKop = "Bedragen Correcties"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If JaarCorr Then
                    ' The correction code is one above the highest history code over 80. With no
                    ' earlier corrections it is 81, and with 81 and 82 on file it is 83. Codes 91
                    ' and 92 also count if present.
                    L = 80
                    For i = 1 To XLHlaatste
                        If Val(Mid(XLHs(i), 21, 2)) > L Then
                            L = ConvertToInt32(Mid(XLHs(i), 21, 2))
                        End If
                    Next
                    XmlAangTijdvakCorr = L + 1
                End If

                If JaarCorr Then
                    ' The correction entry's code points to the last normal period: 13 becomes 12
                    ' in year mode, and 54 becomes 53 in periodic mode.
                    XmlAangTijdvak = Val(XmlAangTijdvak) - 1
                End If
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - SubKnopOkClick"
            ErPres()
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Dim Index As Integer
            Dim licentieType As String

            Fase = 1
            Index = lstCorrTV.Items.Count
            ' Item 0 is the placeholder, so item i marks period slot i - 1. Marks are only ever
            ' set here, never cleared.
            For i = 1 To Index - 1
                If lstCorrTV.GetSelected(i) Then
                    TeKorrigerenTV(i - 1) = 4   'SPECIAAL => na te kijken ook in Historie i.j.m mod L1
                End If
            Next
            Fase = 2
            If lstTV.SelectedIndex = 0 Then
                MessageBox.Show("U dient een keuze te maken!")
                Exit Sub
            Else
                ' Converts the list index into the period code that the history records use.
                If Val(Strings.Left(WG(21), 1)) = 0 Then
                    'door het jaar
                    Oude = lstTV.SelectedIndex
                    ' Year mode pads to two characters, so index 3 becomes "03" and matches
                    ' characters 21-22 of a history record.
                    If Len(Oude) = 1 Then Oude = "0" & Oude
                ElseIf Val(Strings.Left(WG(21), 1)) = 1 Then
                    'periode
                    Index = lstTV.SelectedIndex
                    ' Periodic codes are offset by 40, so index 1 becomes "41" and index 13
                    ' becomes "53".
                    Index += 40
                    Oude = IntegerToString(Index)
                ElseIf Val(Strings.Left(WG(21), 1)) = 2 Then
                    'jaar 1= loonopgaaf, 2=DGA
                    Index = lstTV.SelectedIndex
                    ' In mode 2, index 1 maps to "91" and index 2 to "92". Any other index leaves
                    ' Oude as it was.
                    If Index = 1 Then Oude = "91"
                    If Index = 2 Then Oude = "92"
                Else
                    '3 = opting out
                    Oude = "90"
                End If
                XmlAangTijdvak = Oude
            End If

            ' The demo and licence limits apply only past the first period, because index 1 is
            ' always allowed.
            If lstTV.SelectedIndex > 1 Then
                ' The limit applies when the office name contains "DEMONSTRATIE" in any case but,
                ' once trimmed, is not exactly "DEMONSTRATIEPAKKET".
                If InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 And Not (Trim(instellingen.naamKantoor) = "DEMONSTRATIEPAKKET") Then
                    MessKop = "Demonstratieversie LogiSal"
                    MessBody = "U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim pos As Int32 = 15
                Fase = 753
                ' Reads the 16th character of the key. A key shorter than 16 characters throws
                ' here and ends in the Catch block.
                licentieType = instellingen.sleutel.Substring(pos, 1)
                If licentieType = "2" Or licentieType = "3" Or licentieType = "4" Then
                    ' With these key values, only the employer matching kleineLicentie may go past
                    ' the first period.
                    If WgNr <> instellingen.kleineLicentie Then
                        MessKop = "Licentie beperking"
                        MessBody = "U heeft een licentie voor 1 administratie en kunt voor anderen " &
                        "alleen loonaangiften zien/maken van periode 1"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            ' Als alles in orde is, dan tijdvak kiezen en verder naar bevestiging.
            KnopOkClick()
            ' A declined period keeps this form open so another can be chosen, while a confirmed
            ' one opens Frm2Log1 and closes this form.
            If StoppenReedsIngediend Then
                StoppenReedsIngediend = False
            Else
                Frm2Log1.Show()
                Close()
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdOK_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdSnel_Click(sender As Object, e As EventArgs) Handles CmdSnel.Click
        'Alle correcties aanvinken en alles klaarzetten
        Try
            ' AllTheWay is set before the normal OK path runs. If that path exits early, the flag
            ' stays set.
            AllTheWay = True
            cmdOK_Click(sender, e)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdSnel_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            Frm0WgKies.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) _
        Handles cmdEinde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Clears the open-module mark under the same key that Load uses on a bad employer
            ' file, then quits.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    '
    Private Sub cmdHist_Click(sender As Object, e As EventArgs) _
        Handles cmdHist.Click
        Try
            ' The history form is opened only when at least one return is on record.
            If XLHlaatste = 0 Then
                MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.")
                Exit Sub
            End If
            FrmHist.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub lstTV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTV.SelectedIndexChanged
        Try
            Dim I As Integer
            ' Only a choice after the first period gets a correction list, since the first has
            ' nothing earlier to correct.
            If lstTV.SelectedIndex > 1 Then
                Fase = 2
                lstCorrTV.Items.Clear()
                lstCorrTV.Items.Add("Niets gekozen")
                If Val(Strings.Left(WG(21), 1)) = 0 Then
                    ' Lists every period before the chosen one. In year mode, index 4 lists
                    ' tijdVak(1..3), and the correction entry at 13 lists all twelve.
                    For I = 1 To lstTV.SelectedIndex - 1
                        lstCorrTV.Items.Add(tijdVak(I))
                    Next
                Else
                    ' In periodic mode, index 4 (vla(3)) lists vla(0..2). The offset matches
                    ' cmdOK_Click, where item i marks slot i - 1.
                    For I = 0 To lstTV.SelectedIndex - 2
                        lstCorrTV.Items.Add(vla(I))
                    Next
                End If
                Fase = 4
                lblCorrTV.Enabled = True
                lstCorrTV.Enabled = True
            Else
                Fase = 11
                lstCorrTV.Items.Clear()
                lblCorrTV.Enabled = False
                lstCorrTV.Enabled = False
            End If
            Oude = lstTV.Text
        Catch Ex As Exception
            ErModule = "LA(dn) - FrmTijdvak - lstTV_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub
End Class
