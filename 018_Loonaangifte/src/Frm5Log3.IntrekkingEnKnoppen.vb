Imports System.IO
Imports LogiSal.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one withdrawal block as tab-indented lines (opening tag, NumIV, optional SofiNr and
    ''' PersNr, closing tag) and calls CheckIso8859 after each line; values go into the file as
    ''' given, without escaping.
    ''' </summary>
    Private Sub DoeIntrekking(ffNumIv As String, ffBsn As String, ffPersnr As String)
        Try
            Fase = 92
            X = vbTab & vbTab & vbTab
            X += "<InkomstenverhoudingIntrekking>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab & vbTab & vbTab & vbTab
            X += "<NumIV>" & ffNumIv & "</NumIV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' SofiNr is written only when the value has more than seven characters. For example,
            ' "123456789" is written, while "1234567" or an empty string leaves the element out.
            If ffBsn.Length > 7 Then
                X = vbTab & vbTab & vbTab & vbTab
                X += "<SofiNr>" & ffBsn & "</SofiNr>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            ' PersNr likewise needs at least five characters. "12345" is written, while "1234" is
            ' skipped.
            If ffPersnr.Length > 4 Then
                X = vbTab & vbTab & vbTab & vbTab
                X += "<PersNr>" & ffPersnr & "</PersNr>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            X = vbTab & vbTab & vbTab
            X += "</InkomstenverhoudingIntrekking>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - Sub DoeIntrekking"
            ErPres()
        End Try
    End Sub
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            ' Resets Fase and ErBnaam and calls AlleVarLeeg before employer selection opens and
            ' this window closes.
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            My.Forms.Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - cmdTerug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Frm5Log3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' These buttons are enabled on every Shown event, before the run-once guard below.
            ToolStripStatusLabel1.Visible = False
            cmdOK.Enabled = True
            cmdX.Enabled = True
            cmdTerug.Enabled = True
            If Act2Gedaan = True Then Exit Sub
            Act2Gedaan = True
            ' Log3Actief runs only on the first Shown. Fase is then set to 512.
            Log3Actief()
            Fase = 512
            ' When LaSerie is set, the finished message and progress update are skipped, and the
            ' handler exits at the label without showing any warning.
            If LaSerie = True Then GoTo VerderMetVolgende
            LTe = "Klaar. Klik op volgende voor een print op scherm."
            LL.Items.Add(LTe)
            LL.SelectedIndex = LL.Items.Count - 1
            PB1.Value = PB1.Maximum
            Me.Refresh()
            cmdOK.Enabled = True
            cmdX.Enabled = True
            cmdTerug.Enabled = True
VerderMetVolgende:
            If LaSerie = True Then Exit Sub
            ' Fatal errors are checked first. Suspected errors are checked next, but only when
            ' JopBel is false, so with JopBel set a suspected error alone takes the final branch.
            If FataalFout = True Then
                ' With JopBel set, the fatal message says the process will continue after the
                ' print is closed, and that EINDE stops any remaining employers.
                If JopBel = True Then
                    Oude = "Er zijn fatale fouten geconstateerd bij Werkgever " & WgNaam
                    Oude += vbCr
                    Oude += "Het bestand met de jaarloonopgaaf wordt NIET gemaakt."
                    Oude += vbCr
                    Oude += "Klik op VOLGENDE. Onderaan de print vindt u de foutmeldingen."
                    Oude += vbCr
                    Oude += "Sluit daarna met X het printscherm en LogiSal gaat verder met dit proces."
                    Oude += vbCr
                    Oude += "Als u op EINDE klikt wordt het proces afgebroken en worden eventuele volgende werkgevers niet meer gedaan."
                    MessKop = "Aangifte niet goed"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Oude = "Er zijn fatale fouten geconstateerd. Het xml-bestand kan NIET worden gemaakt."
                    Oude += vbCr
                    If ToonHelp = True Then
                        Oude += vbCr
                        Oude += "Klik op de knop Help voor hulp op dit punt."
                        MessKop = "Loonaangifte niet goed"
                        MessBody = Oude
                        ' This overload adds a Help button, and the final argument is the help
                        ' page that button opens.
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), "https://www.payrollhelp.example/html/helpdesk/2x_dezelfde_risicopremiegroep_gebruikt.htm")
                    Else
                        Oude += "Klik op volgende en u ziet wel de print met daaronder de foutmeldingen."
                        Oude += vbCr
                        Oude += "Verbeter de fouten en doe de loonaangifte nogmaals."
                        MessKop = "Loonaangifte niet goed"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf VermoedFout = True And JopBel = False Then
                Oude = "Er zijn vermoedelijke fouten geconstateerd."
                Oude += vbCr
                Oude += "Klik op volgende en u ziet de print met daarop de foutmeldingen."
                Oude += vbCr
                Oude += "U kunt daar wel op VOLGENDE klikken en dan het bestand maken."
                Oude += vbCr
                Oude += "Advies is evenwel: fouten verbeteren en overdoen."
                MessKop = "Loonaangifte vermoedelijk niet goed"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' With AllTheWay set, the buttons are disabled and cmdOK_Click is called directly,
                ' so the process continues without user input. Exiting here keeps the JopBel
                ' branch below from running.
                If AllTheWay = True Then
                    cmdOK.Text = "Moment"
                    cmdOK.Enabled = False
                    cmdX.Enabled = False
                    cmdTerug.Enabled = False
                    cmdOK_Click(sender, e)
                    Exit Sub
                End If
                ' With JopBel set and no errors, the print form opens straight away with VanHist
                ' false, and this window closes.
                If JopBel = True Then
                    VanHist = False
                    My.Forms.Frm6PrLA.Show()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_Shown"
            ErPres()
        End Try
    End Sub
End Class
