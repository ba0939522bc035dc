Imports System.Environment
Imports LogiSal.GeneralFunctions
Imports SelnoDor.Instellingen
Public Class FrmKeuze

    ''' <summary>
    ''' Counts the listed slips and is the last index used in SK. Load and each KiesSlip call set it
    ''' to zero, so every rebuild of the list counts from the start.
    ''' </summary>
    Dim SKteller As Integer         'aantal sliptellers
    ''' <summary>
    ''' Set True in Load and False once the user answers Yes in cmdVraag_Click; cmdVraag is disabled
    ''' at that point, so it cannot be turned back on.
    ''' </summary>
    Dim Vraag As Boolean            'Vraag tegemoet herstel
#Region "ff"
    ''' <summary>
    ''' Runs each time the form gets focus, including after message boxes close. It clears the error
    ''' context and sets cmdDel from the list selection: enabled when no line is selected (-1),
    ''' disabled otherwise.
    ''' </summary>
    Private Sub FrmKeuze_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try

            Fase = Nothing
            ErBnaam = ""

            If LstSL.SelectedIndex = -1 Then
                cmdDel.Enabled = True
            Else
                cmdDel.Enabled = False
            End If

        Catch ex As Exception
            ErModule = "SlipKill - frm_Keuze - FrmKeuze_Activated"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closing by any route (cmdTerug, CmdKillAllvEen or the window's close box) passes here. It
    ''' rebuilds the employee file name and writes the open files. For WgNr "12" and EmpNr "7" the
    ''' name is Pad + "12\12EM7.dat".
    ''' </summary>
    Private Sub FrmKeuze_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            Bnaam = Pad + WgNr + "\" + WgNr + "EM" + EmpNr + ".dat"
            SchrijfOpenBestandenFix(False, False)
        Catch ex As Exception
            ErModule = "SlipKill - frm_Keuze - FrmKeuze_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so it moves focus to the next control instead of
    ''' pressing the default button. F1 and F2 both open the help page for deleting bookings.
    ''' </summary>
    Private Sub FrmKeuze_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.salarisadmin.example/html/helpdesk/Verwijderen_boekingen.htm")
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "SlipKill-frm_Keuze-KeyDown"
            ErPres()
        End Try
 
    End Sub

    ''' <summary>
    ''' Fills the instruction label and resets the counter and question flag. It reads the employer
    ''' master data and then fills the list through KiesSlip. ErBnaam holds the employer file name
    ''' while LeesWgStam runs, so an error report names that file.
    ''' </summary>
    Private Sub FrmKeuze_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim r As String

            r = "Klik op een regel om die boeking te verwijderen."
            r = r + Environment.NewLine
            r = r + "Het verwijderen is definitief"
            r = r + Environment.NewLine
            r = r + "Maakt u svp tevoren een kopie van deze administratie via menu Beheer."
            La2.Text = r
            SKteller = 0
            Vraag = True            'zet verwijderingensvraag van start

            'Haal informatie op van werkgever
            ErBnaam = WgNr + "wg.dat"
            LeesWgStam()
            ErBnaam = WgNr + "EM" + EmpNr + ".dat"

            LstSL.Items.Clear()
            KiesSlip() 'haal info van slips uit slipfile
            Fase = 882

            ' Leaves no line selected after loading; the next Activated then enables cmdDel.
            LstSL.SelectedIndex = -1  'geef nooit de selected.index
            Fase = 884
 
        Catch ex As Exception
            ErModule = "SlipKill - frm_keuze - Formload"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Reads bookings 1, 2, 3, … with LeesBoeking until the first cell holds "LEEG". For each
    ''' booking it adds one fixed-width line to LstSL and stores SL(1, 4) in SK at the same
    ''' position. List index n therefore matches booking n+1 and SK(n+1).
    ''' </summary>
    Sub KiesSlip()  ' alles van de functieKies toegevoegd
        Try
            Fase = Nothing
            ErBnaam = ""

            Dim LKteller As Integer
            Dim i As Integer
            Dim r As String
            r = ""
            lblWg.Text = WG(1)
            lblEmp.Text = EmpNaam

            ' Column header for the fixed-width lines built in the loop below; the paddings there
            ' keep the values under these captions.
            lblList.Text = "Per." + "   " + "Periodedd          Netto  1steLK    Bedrag        Maakdatum/tijd"

            Fase = 5660
            LKteller = 0
            SKteller = 0
            BoeknEind = False
            Do While BoeknEind = False
                LKteller = LKteller + 1
                Fase = 5670
                LeesBoeking(LKteller)
                'Controleer of boeking leeg is
                Fase = 5680
                ' "LEEG" in the first cell marks the end of the bookings, so the loop needs no
                ' count in advance.
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                    If LKteller = 1 Then
                        MessageBox.Show("Geen slips voor deze werknemer")

                    End If
                Else

                    'volgnr
                    Oude = "000" + SL(1, 2)
                    ' Zero-pads the sequence number to three digits: "7" becomes "0007", then
                    ' Right keeps "007". Numbers longer than three digits lose their leading
                    ' digits.
                    Oude = Microsoft.VisualBasic.Right(Oude, 3)
                    r = Oude
                    r = r + "  " + SL(1, 3) 'periodedd

                    'netto
                    Oude = DoubleToDecs(Val(SL(3, 5)), 2)
                    ' Right-aligns the net amount in 10 characters. A 7-character value such as
                    ' "1234.50" gets 3 leading spaces; anything longer than 10 characters is cut
                    ' from the left.
                    Oude = "          " + Oude
                    Oude = Microsoft.VisualBasic.Right(Oude, 10)
                    r = r + "  " + Oude

                    'eerste lk
                    r = r + "    " + SL(20, 1)

                    'bedrag 1steLK
                    Oude = DoubleToDecs(Val(SL(20, 3)), 2)
                    Oude = "          " + Oude
                    ' Padded with ten spaces but cut to 12, so a value of 10 characters or fewer
                    ' shows at least two leading spaces. A 7-character value gets 5.
                    Oude = Microsoft.VisualBasic.Right(Oude, 12)
                    r = r + "  " + Oude

                    'Maakdatum/tijd*****
                    r = r + "    " + SL(1, 4)

                    Fase = 20

                    SKteller = SKteller + 1
                    ' SK keeps the creation time in list order; VerwijderEenBoeking finds the
                    ' clicked booking through SelectedIndex + 1.
                    SK(SKteller) = SL(1, 4)        'tijd van slipaanmaak toegevoegd
                    LstSL.Items.Add(r)

                    Fase = 28
                    ' Blanks the 15 cells of the first row after each listed booking, before the
                    ' next LeesBoeking call.
                    For i = 1 To 15
                        SL(1, i) = ""
                    Next
                    i = 0
                    Fout = 0
                End If
                i = 0
            Loop
 
        Catch ex As Exception
            ErModule = "SlipKill - FrmKeuze - Sub KiesSlip"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows a hint only; deleting happens by clicking a line in LstSL (LstSL_Click).
    ''' </summary>
    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click

        Try
            Oude = "Klik op een regel om 1 boeking te verwijderen"
            Oude = Oude + Chr(13) ' linefeed
            Oude = Oude + "Of klik op 1 van de andere knoppen."
            MessKop = "Boeking verwijderen"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop,
                   MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "SlipKill - frm_keuze - CmdDel"
            ErPres()
        End Try

    End Sub

    Private Sub CmdKillAllvEen_Click(sender As Object, e As EventArgs) Handles CmdKillAllvEen.Click
        Try
            ErBnaam = ""

            Fase = Nothing
            ' aantal posities < 20 dan niets t.o.v.(35) = 0
            Fase = 1
            Dim VrgESS As Boolean = False
            ' The character at index 7 of instellingen.opties decides VrgESS. Value 2 gives False.
            ' Value 3 gives False unless naamKantoor equals "RENVOFEN". Any other value, including
            ' a non-digit (Val gives 0), gives True. If opties is shorter than 8 characters,
            ' Substring throws and the Catch handles it.
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then
                VrgESS = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then
                VrgESS = False
            Else
                VrgESS = True

            End If
            ' The warning appears only when WG(40) is at least 35 characters long with "1" at
            ' index 34, sociaalInformatie.Less is 1, and VrgESS is False. Answering Yes to "stop?"
            ' leaves without deleting.
            If WG(40).Length >= 35 AndAlso (WG(40).Substring(34, 1) = "1" And sociaalInformatie.Less = 1) AndAlso Not VrgESS Then     'labour relations data = true
                ' waarschuwing doorgeven aan de gebruiker

                MessBody = "SelnoDor-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                MessBody = MessBody + Environment.NewLine
                MessBody = MessBody + "Wilt u stoppen met verwijderen?"
                MessKop = "Verwijderen en ESS"
                Antw = MessageBox.Show(MessBody, MessKop,
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = Windows.Forms.DialogResult.Yes Then  ' zal hier wel Yes zijn
                    Exit Sub
                End If
            End If

            Fase = 15
            MessKop = "Boekingen verwijderen"
            MessBody = "Wilt u alle boekingen van deze werknemer verwijderen?"
            Antw = MessageBox.Show(MessBody, MessKop,
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' After deleting everything, the form returns to FrmEmpKies and closes, which also
            ' runs FormClosing and writes the files.
            If Antw = Windows.Forms.DialogResult.Yes Then
                VerwijderBoekingenEmp(True) ' en ook ESS
                MessKop = "Boekingen verwijderen"
                MessBody = "Alle boekingen van werknemer " + EmpNr + " zijn verwijderd. Ook in ESS indien van toepassing. "
                Antw = MessageBox.Show(MessBody, MessKop,
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
                FrmEmpKies.Show()
                Me.Close()      'sluit Me.hele bewerking af
            End If
 
        Catch ex As Exception
            ErModule = "SlipKill - frm_keuze - CmdKillAllvEen"
            ErPres()
        End Try

    End Sub

    Private Sub cmdVraag_Click(sender As Object, e As EventArgs) Handles cmdVraag.Click
        Try

            Oude = "Als u deze vraag uitschakelt dan worden de slips verwijdert na een enkelvoudige"
            Oude = Oude + Environment.NewLine
            Oude = Oude + "klik met de linker muisknop.   Wilt u de vraag uitschakelen?"
            MessBody = Oude
            MessKop = "Vraag"
            Antw = MessageBox.Show(MessBody, MessKop,
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = Windows.Forms.DialogResult.Yes Then
                Vraag = False
                cmdVraag.Enabled = False  'nooit meer slips verwijderen melding
            End If
        Catch ex As Exception
            ErModule = "SlipKill - frm_keuze - CmdKillAllvEen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Asks a stronger question when the clicked line is not the last one. With 5 lines, index 4
    ''' gets the short question and index 2 gets the warning about later deductions. It then runs
    ''' the same ESS check as CmdKillAllvEen, deletes the booking, and rebuilds the list from the
    ''' files.
    ''' </summary>
    Private Sub LstSL_Click(sender As Object, e As EventArgs) Handles LstSL.Click

        Try

            Fase = Nothing
            ErBnaam = ""

            If LstSL.SelectedIndex < LstSL.Items.Count - 1 Then
                Oude = "Het verwijderen van een boeking (die niet de laatste is) kan verstorend werken"
                Oude = Oude + Chr(13) ' linefeed
                Oude = Oude + "op de berekeningen van inhoudingen (sociale lasten) in latere berekeningen."
                Oude = Oude + Chr(13) ' linefeed
                Oude = Oude + "Weet u zeker dat u deze wilt verwijderen?"
            Else
                Oude = "Weet u zeker dat u deze wilt verwijderen?"

            End If

            Fase = 5
            ' aantal posities < 20 dan niets t.o.v.(35) = 0
            Dim VrgESS As Boolean = False
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then
                VrgESS = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then
                VrgESS = False
            Else
                VrgESS = True
            End If
            Fase = 6
            If WG(40).Length >= 35 AndAlso (WG(40).Substring(34, 1) = "1" And sociaalInformatie.Less = 1) AndAlso Not VrgESS Then     'labour relations data = true
                ' waarschuwing doorgeven aan de gebruiker

                MessBody = "SelnoDor-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                MessBody = MessBody + Environment.NewLine
                MessBody = MessBody + "Wilt u stoppen met verwijderen?"
                MessKop = "Verwijderen en ESS"
                Antw = MessageBox.Show(MessBody, MessKop,
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = Windows.Forms.DialogResult.Yes Then  ' zal hier wel Yes zijn
                    Exit Sub
                End If
            End If


            Fase = 131
            MessKop = "Verwijderen"
            MessBody = Oude
            If Vraag Then
                Antw = MessageBox.Show(MessBody, MessKop,
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antw = Windows.Forms.DialogResult.Yes
            End If
            ' No ends here before anything is deleted; only Yes reaches VerwijderEenBoeking.
            If Antw = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Fase = 132
            VerwijderEenBoeking()
            'opnieuw aanbieden
            Fase = 133
            ' The list is cleared and rebuilt from the rewritten file, so the list positions match
            ' the remaining bookings again.
            LstSL.Items.Clear()
            KiesSlip()
            Fase = 65
            cmdEinde.Focus()
        Catch ex As Exception
            ErModule = "SlipKill - frm_keuze - LstSl-click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds all bookings except the selected one. Each booking is read in turn; the selected
    ''' one goes to VerwijderBoekingInLess, and rows 1..SlLaatste of the others are appended to
    ''' BewaardeRijen. BewaardeRijen is then copied to lsf and written with SchrijfSlipFile.
    ''' </summary>
    Sub VerwijderEenBoeking()   'verwijder boeke 
        Try
            Dim r As String
            Dim BoekNrr As Integer, m As Integer
            Dim BewaardeRijen(,) As String
            Dim tel, prgtel, volgtel As Integer


            ErBnaam = ""

            Fase = Nothing
            r = ""
            BoekNrr = 0
            prgtel = 0
            m = 0
            volgtel = 0
            ' Room for 10000 rows of 15 cells. A larger total raises an index error, the Catch
            ' takes over, and SchrijfSlipFile is not reached.
            ReDim BewaardeRijen(10000, 15)

            r = SK(LstSL.SelectedIndex + 1) ' creatietijd slip onthouden
            BoekNrr = LstSL.SelectedIndex + 1


            tel = 0
            BoeknEind = False  ' kijk tot volgnr + 1
            Do While BoeknEind = False
                tel = tel + 1
                Fase = 5670
                If tel <= LstSL.Items.Count Then
                Else
                    Exit Do
                End If
                Fase = 5671
                ' Example: 3 bookings of 4 rows each, second line clicked (BoekNrr 2). BewaardeRijen gets
                ' rows 1-4 from booking 1 and rows 5-8 from booking 3, so volgtel ends at 8.
                If tel = BoekNrr Then
                    LeesBoeking(tel)
                    VerwijderBoekingInLess()
                Else
                    LeesBoeking(tel)
                    For prgtel = 1 To SlLaatste

                        volgtel = volgtel + 1
                        For m = 1 To 15
                            BewaardeRijen(volgtel, m) = SL(prgtel, m)
                        Next
                    Next
                End If
            Loop


            Fase = 9

            For prgtel = 1 To volgtel
                For m = 1 To 15
                    lsf(prgtel, m) = BewaardeRijen(prgtel, m)
                Next
            Next
            ' lsfLaatste tells SchrijfSlipFile how many rows of lsf to write; it equals the number
            ' of rows kept.
            lsfLaatste = volgtel

            Fase = 11

            SchrijfSlipFile(WgNr, EmpNr)  'schrijf de tijden van de slips
 
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmKeuze - Sub VerwijderEenBoeking"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the open files and the user's settings before QuitApplication, so nothing unsaved is
    ''' left when the program ends.
    ''' </summary>
    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try

            ErBnaam = ""
            Fase = Nothing
 
            Bnaam = Pad + WgNr + "\" + WgNr + "EM" + EmpNr + ".dat"
            SchrijfOpenBestandenFix(False, False)
            instellingen.WriteFile(gebruiker)
            QuitApplication()
        Catch ex As Exception
            ErModule = "SalberDN - frmKeuze - CmdEinde"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the open files, shows FrmEmpKies and closes. Closing runs FormClosing, which calls
    ''' SchrijfOpenBestandenFix again with Bnaam set to the employee file.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = Nothing
            ErBnaam = ""


            ErBnaam = Pad + WgNr + "\" + WgNr + "EM" + EmpNr + ".dat"
            SchrijfOpenBestandenFix(False, False)


            FrmEmpKies.Show()

            Me.Close() ' close current form

        Catch ex As Exception
            ErModule = "SalberDN - frmKeuze - cmdTerug_Click"
            ErPres()
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Any change of selection disables cmdDel; Activated enables it again only while nothing is
    ''' selected.
    ''' </summary>
    Private Sub LstSL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstSL.SelectedIndexChanged
        Try

            Fase = Nothing
            ErBnaam = ""
            cmdDel.Enabled = False

        Catch ex As Exception
            ErModule = "SalberDN - frmKeuze - LstSL_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

End Class
