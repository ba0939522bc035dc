Imports System.IO
Imports LogiSal.GeneralFunctions

''' <summary>
''' Lists the employer's stored wage tax returns, one row for each entry of XLHs from 1 to
''' XLHlaatste, so the row at zero-based index i always stands for XLHs(i + 1) and every handler
''' converts the selection that way. Loading labels each row by reading its file and decoding its
''' name. Viewing stores the chosen path and key in shared globals and opens Frm6PrLA, while
''' deleting keeps a .KIL copy before removing the file and rebuilding the list. Each handler
''' updates the shared Fase and ErBnaam as it goes, and names itself in ErModule before calling
''' ErPres when it fails. LaPaKeuze 72, 73 or 77 turns the screen into a view-only pension mode.
''' </summary>
Public Class FrmHist
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            ' Fase and ErBnaam are shared globals, reset so that values left by an earlier handler
            ' don't carry into this one.
            Fase = 0
            ErBnaam = ""
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            ' VanHist is set True only by cmdZien_Click; going back clears it before the chooser
            ' form is shown and this form closes.
            VanHist = False
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdWeg_Click(sender As Object, e As EventArgs) Handles CmdWeg.Click
        Try
            Dim HistBestand As String
            Dim anxj As Integer
            Fase = 2
            ' SelectedIndex is -1 when nothing is selected, including when the list is empty.
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If
            Fase = 21
            ' List indexes start at 0 while XLHs is filled from 1, so index 0 maps to XLHs(1).
            anxj = lstHist.SelectedIndex + 1
            ErBnaam = Pad & WgNr & "\" & XLHs(anxj)
            HistBestand = ErBnaam
            ' The warning is built in the shared Oude variable, one line per vbCr.
            Oude = "Aangiften die eenmaal zijn ingediend mag u NIET verwijderen. SelnoDor kan dat niet controleren."
            Oude = Oude & vbCr
            Oude = Oude & "Als u een ingediende aangifte (binnen de indientermijn) wilt corrigeren dan maakt u nu een nieuwe"
            Oude = Oude & vbCr
            Oude = Oude & "loonaangifte van die termijn en dient deze in. U hoeft de reeds ingediende aangifte niet te verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & "U mag aangiften die ECHT NIET zijn ingediend dus wel verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & "Maak altijd eerst een kopie want als u hier iets fout doet dan kan dat niet hersteld worden."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "SelnoDor verwijdert alleen haar 'eigen' exemplaar en niet de loonaangifte in Bapi."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "Weet u zeker dat u deze loonaangifte wilt verwijderen?"
            MessKop = "GEVAARLIJK"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, _
                                  MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question)
            Fase = 30
            ' MessageBox returns DialogResult.Yes, which has the same value (6) as vbYes.
            If Antw = vbYes Then
                Fase = 36
                ' The copy with ".KIL" appended is made before the delete, so the file still
                ' exists under that name afterwards.
                FileCopy(HistBestand, Pad & WgNr & "\" & XLHs(anxj) & ".KIL")

                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(HistBestand)
                ' The list is cleared before refilling because HistListVullen only appends rows;
                ' without the clear every row would appear twice.
                Indexeer()
                lstHist.Items.Clear()
                HistListVullen()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdWeg_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            Fase = 0
            ErBnaam = ""
            ' Undoes what cmdZien_Click disables, so the buttons come back whenever the user
            ' returns to this form, for example from the print screen.
            ToolStripStatusLabel1.Visible = False
            cmdZien.Enabled = True
            CmdWeg.Enabled = True
            cmdTerug.Enabled = True
            cmdX.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - FrmHist_Activated"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' KeyPreview is on, so the form sees keys before its controls. Enter is turned into
            ' Tab and suppressed, so the focused control does not also receive it.
            If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}") : e.SuppressKeyPress = True : Exit Sub
            ' F1 and F2 both open the same help page.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then Help.ShowHelp(Me, "https://helpdesk.example/html/helpdesk/Loonaangifte.htm") : Exit Sub
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' BringToFront has its own empty catch, so a failure there does not skip the rest of
            ' loading.
            Try
                BringToFront()
            Catch ex As Exception

            End Try

            Fase = 2
            Text = "Historie loonaangiften " & Jaar & "  " & WgNaam
            Fase = 3
            ' Pension mode: 72 gives RECREATIE, 77 HORECA, and 73 keeps the default BAKKERS.
            ' Delete is disabled and Terug hidden, leaving Zien/Print and Einde.
            If LaPaKeuze = "72" Or LaPaKeuze = "73" Or LaPaKeuze = "77" Then
                CmdWeg.Enabled = False
                cmdTerug.Visible = False
                Oude = "BAKKERS"
                If LaPaKeuze = "72" Then Oude = "RECREATIE"
                If LaPaKeuze = "77" Then Oude = "HORECA"
                Oude = vbCr & "U kunt nu een pensioenaangifte voor " & Oude & "  maken (en verzenden)."
                Oude = Oude & vbCr
                Oude = Oude & "Die aangifte moet wel eerst als Loonaangifte gemaakt zijn. "
                Oude = Oude & vbCr
                Oude = Oude & vbCr
                Oude = Oude & "Selecteer de gewenste aangifte en klik op Zien/Print."
                Me.label3.Text = Oude
                ' Oude is shared, so it is emptied once the label text is set.
                Oude = ""
            Else
                CmdWeg.Enabled = True
            End If

            Fase = 4
            HistListVullen()
            ' Selects the last row. On an empty list Count - 1 is -1, which means no selection, so
            ' the buttons then show "Selecteer eerst een aangifte".
            lstHist.SelectedIndex = lstHist.Items.Count - 1
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - Form_Load"
            ErPres()
        End Try
    End Sub

    Sub HistListVullen()
        Try
            Dim a As Integer
            ' Indexed 1 to 12 to match the month codes; index 0 is never filled.
            Dim maanden(12) As String
            Dim maandenTot(13) As String
            Dim MndCde As Integer
            Dim accJaar As String
            Dim jaarCde As String
            Dim Tijdvakken(2) As String
            Fase = 4
            maanden(1) = "Januari"
            maanden(2) = "Februari"
            maanden(3) = "Maart"
            maanden(4) = "April"
            maanden(5) = "Mei"
            maanden(6) = "Juni"
            maanden(7) = "Juli"
            maanden(8) = "Augustus"
            maanden(9) = "September"
            maanden(10) = "Oktober"
            maanden(11) = "November"
            maanden(12) = "December"
            ' WG(21) holds 10-character slots: entry a takes 5 characters from position 2+10a and
            ' 5 from 7+10a. For example, a=3 reads positions 32 and 37 and gives "4 = … tm …".
            For a = 0 To 12
                maandenTot(a) = DoubleToString(a + 1) & " = " & Mid(WG(21), 2 + (a * 10), 5) & " tm " & Mid(WG(21), 7 + (a * 10), 5)
            Next
            Tijdvakken(1) = "0101 tm 3006"
            Tijdvakken(2) = "0107 tm 3112"
            jaarCde = "0101 tm 3112"
            Oude = XLHs(5)
            Fase = 6
            For a = 1 To XLHlaatste
                ErBnaam = Pad & WgNr & "\" & XLHs(a)
                Fase = 4
                ' Ber(5) is read right after LeesXML on each file; its characters 12 to 30 become
                ' the "Gemaakt" text.
                LeesXML(ErBnaam, True)

                Oude = Ber(5)
                Oude = Mid(Oude, 12, 19)
                Fase = 8
                ' The file name carries the period code in characters 21–22 and the year in
                ' characters 23–26.
                MndCde = ConvertToInt32(Mid(XLHs(a), 21, 2))
                accJaar = Mid(XLHs(a), 25 - 2, 4) & " - "
                If MndCde >= 90 And MndCde <> 91 And MndCde <> 92 Then
                    lstHist.Items.Add(accJaar & "Jaar(loonOpgaaf) " & XLHs(a) & " Gemaakt " & Oude)
                ElseIf MndCde = 91 Then
                    lstHist.Items.Add(accJaar & Tijdvakken(1) & " " & XLHs(a) & " - Gemaakt " & Oude)
                ElseIf MndCde = 92 Then
                    lstHist.Items.Add(accJaar & Tijdvakken(2) & " " & XLHs(a) & " - Gemaakt " & Oude)
                ElseIf MndCde >= 80 And MndCde < 90 Then
                    lstHist.Items.Add(accJaar & "Jaarcorrectie nr." & DoubleToString(MndCde - 80) & " " & XLHs(a) & " Gemaakt " & Oude)
                ElseIf MndCde < 13 Then
                    lstHist.Items.Add(accJaar & maanden(MndCde) & " " & XLHs(a) & " - Gemaakt " & Oude)
                Else
                    Fase = 20
                    ' Codes 41 to 53 map to maandenTot entries 0 to 12. For example, 43 gives
                    ' maandenTot(2), "3 = …"; Val reads its leading 3, which passes the 0–13
                    ' check.
                    If Val(maandenTot(MndCde - 40 - 1)) >= 0 And Val(maandenTot(MndCde - 40 - 1)) < 14 Then
                        Fase = 22
                        lstHist.Items.Add(accJaar & maandenTot(MndCde - 40 - 1) & " " & XLHs(a) & " Gemaakt " & Oude)
                    Else
                        Fase = 24
                        lstHist.Items.Add(accJaar & " " & XLHs(a) & " Gemaakt " & Oude)
                    End If
                End If

            Next
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - HistListVullen"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZien_Click(sender As Object, e As EventArgs) Handles cmdZien.Click
        Try
            Dim anxj As Integer
            Dim tekst As String

            Fase = 0
            ErBnaam = ""
            ' The buttons are locked and the status shown before the work starts, and Refresh
            ' paints this at once because everything runs on the UI thread. Activated unlocks them
            ' again.
            ToolStripStatusLabel1.Visible = True
            cmdZien.Enabled = False
            CmdWeg.Enabled = False
            cmdTerug.Enabled = False
            cmdX.Enabled = False
            Refresh()

            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If
            Fase = 21
            anxj = lstHist.SelectedIndex + 1
            AangifteZien = Pad & WgNr & "\" & XLHs(anxj)
            Fase = 823
            ' The search for "LA" starts at "LOGI", so an "LA" earlier in the path is skipped.
            anxj = InStr(AangifteZien, "LOGI")
            anxj = InStr(anxj, AangifteZien, "LA")

            If anxj > 0 Then
                ' The code is the last two of the six characters starting at "LA".
                Oude = Mid(AangifteZien, anxj, 6)
                Oude = Strings.Right(Oude, 2)
                ' And binds tighter than Or, so this matches code 40 or codes 81 to 89.
                If Val(Oude) = 40 Or Val(Oude) > 80 And Val(Oude) < 90 Then
                    ' Each line of LACorr plus the code (for example LACorr85.DAT for code 85) is
                    ' shown in one message before printing, because these amounts are not on the
                    ' print.
                    Bnaam = Pad & WgNr & "\LACorr" & Oude & ".DAT"
                    tekst = ""
                    Oude = ""
                    tekst = "Wij laten eerst even de bedragen zien (die staan niet op de print):"
                    tekst = tekst & vbCr
                    Fase = 825
                    ErBnaam = Bnaam
                    Using sr As StreamReader = New StreamReader(ErBnaam)

                        While Not sr.EndOfStream
                            tekst = tekst & sr.ReadLine() & vbCr
                        End While
                    End Using
                    Fase = 411
                    MessageBox.Show(tekst)
                End If
            End If
            Fase = 25
            VanHist = True
            ' The global JaarCorr chooses the path: a normal return passes its key, while a year
            ' correction copies its temporary files into place.
            If JaarCorr = False Then
                Fase = 27
                anxj = lstHist.SelectedIndex + 1
                ' tonen werkAangifte
                XKenmerk = Strings.Left(XLHs(anxj), Len(XLHs(anxj)) - 4)
                Xom = LicGeg(18)
            Else
                Fase = 29
                ' ErBnaam describes each copy before it runs; True lets the copy overwrite an
                ' existing target.
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH"
                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH", True)


                ErBnaam = "Kopieer " & Pad & WgNr & "\TEMPCORR" & XmlAangTijdvakCorr & ".TMP naar " & Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT"
                ' aangifte kijken

                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(Pad & WgNr & "\TEMPCORR" & XmlAangTijdvakCorr & ".TMP", Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT", True)

            End If
            ' Frm6PrLA is opened modeless and this form stays open, which is why Activated later
            ' restores the buttons.
            Frm6PrLA.Show()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - cmdZien_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lstHist_DoubleClick(sender As Object, e As EventArgs) Handles lstHist.DoubleClick
        Try
            ' A double-click takes exactly the same path as the Zien/Print button.
            cmdZien_Click(sender, e)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - LstHist_DoubleClick"
            ErPres()
        End Try
    End Sub

End Class
