Imports LogiSal.GeneralFunctions

''' <summary>
''' Collects the selection for the overview and hands it over through shared module-level values
''' rather than parameters. Either a range of period numbers or a day/month span in ditJaar is
''' chosen with the two radio buttons, and KeuzePTP enables only the matching inputs. CmdGo_Click
''' validates the chosen inputs and, for a date span, asks for one period number to book the results
''' under. It then fills Keuze, Pvan, Ptm and the related flags before showing Frm_PrintPaww without
''' waiting for it. The date pickers only feed their day and month into the masked boxes, which stay
''' the source that CmdGo reads.
''' </summary>
Public Class Frm_KeuzePer
    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            Try
                ' The inner Try swallows any failure of Show or Close, so the outer handler and
                ' ErPres are not reached from these two calls.
                frm_WerkgeverKies.Show()
                Me.Close()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Setting quitingApplication before Close makes FormClosing skip re-showing
            ' frm_WerkgeverKies, because that form is being closed here as well.
            quitingApplication = True
            CloseForm("frm_WerkgeverKies")
            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGo.Click
        Try
            Dim i As Integer
            ' Indexes 1 to 5 are used and index 0 stays empty; i = 0 means no error. Messages 3
            ' and 4 are the same text; i only decides which box gets focus.
            Dim ErMsg(5) As String
            Dim Frm As Frm_PrintPaww

            i = 0

            ' Busy state: every later exit path calls KnoppenTerug to undo these steps, including
            ' the catch block.
            Me.Cursor = Cursors.WaitCursor
            CmdGo.Text = "Moment a.u.b."
            CmdGo.Enabled = False
            CmdTerug.Enabled = False
            CmdExit.Enabled = False
            Me.Refresh()

            ' Keuze is worked out again from the radio button here instead of trusting the value
            ' KeuzePTP last stored.
            Keuze = 0
            Fase = 5
            If rdb_TijdVak.Checked = True Then
                Keuze = 1
            Else
                Keuze = 0
            End If

            Fase = 11
            ErMsg(1) = "Ingevoerde waarde voor Periode klopt niet."
            ErMsg(2) = "Periode t/m is kleiner dan Periode van."
            ErMsg(3) = "De door u ingevoerde datum bestaat niet"
            ErMsg(4) = "De door u ingevoerde datum bestaat niet"
            ErMsg(5) = "Datum t/m is kleiner dan Datum van."

            Fase = 12
            Klok = FormatDateTime(Now(), DateFormat.GeneralDate)

            Fase = 14
            i = 0
            ' Each later check overwrites i, so the last failing check decides the message.
            ' Example: van 3, t/m 2 gives i = 2. Text that Val reads as 0 passes these checks, but
            ' Convert.ToInt32 below then throws and the catch block restores the buttons.
            If Keuze = 0 Then
                Fase = 17
                If Val(GPerVan.Text) < 0 Then
                    i = 1
                End If
                If Val(GPerTM.Text) < 0 Then
                    i = 1
                End If
                If Val(GPerTM.Text) < Val(GPerVan.Text) Then
                    i = 2
                End If
                If i <> 0 Then
                    MessageBox.Show(ErMsg(i), "Invoercontrole", MessageBoxButtons.OK)
                    GPerTM.Focus()
                    KnoppenTerug()
                    Exit Sub
                End If
                Pvan = Convert.ToInt32(GPerVan.Text)
                Ptm = Convert.ToInt32(GPerTM.Text)
            Else
                If Keuze = 1 Then
                    Fase = 21
                    ' The masked text holds only day and month; the year always comes from
                    ' ditJaar. If both dates are rejected, i ends at 4 and focus goes to the t/m
                    ' box.
                    Oude = MebDdVan.Text + "/" + ditJaar.ToString
                    If IsDatum(Oude) = False Then
                        i = 3
                    End If

                    Oude = MebDdTm.Text + "/" + ditJaar.ToString
                    If IsDatum(Oude) = False Then
                        i = 4
                    End If
                    If i <> 0 Then
                        MessKop = "Invoercontrole"
                        MessBody = ErMsg(i)
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        If i = 3 Then MebDdVan.Focus()
                        If i = 4 Then MebDdTm.Focus()

                        KnoppenTerug()
                        Exit Sub
                    End If

                    Fase = 26
                    DDvan = CDatum(MebDdVan.Text + "/" + ditJaar.ToString, "00/00/0000")
                    DDtm = CDatum(MebDdTm.Text + "/" + ditJaar.ToString, "00/00/0000")

                    Fase = 29
                    ' DateDiff in minutes from DDtm to DDvan is positive when the start lies after
                    ' the end. Example: van 15/03, t/m 10/03 gives 5 × 1440 = 7200, so i = 5.
                    ' Equal dates give 0 and are accepted.
                    Getal = DateDiff("n", DDtm, DDvan)
                    If Getal > 0 Then       'DatumTm Kleiner dan DatumVan
                        i = 5
                    End If
                    If i <> 0 Then
                        Fase = 31
                        MessKop = "Invoercontrole"
                        MessBody = ErMsg(i)
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        MebDdVan.Focus()
                        KnoppenTerug()
                        Exit Sub
                    End If
                End If
            End If

            Fase = 301
            ' Reset on every run so that a period run does not carry over True from an earlier
            ' date-span run.
            PerNrAanvTijdvak = False

            If Keuze = 1 Then
                Fase = 43
                Oude = "Boekingen dienen altijd te worden toegewezen aan een periode."
                Oude = Oude & System.Environment.NewLine
                Oude = Oude & "U wenst een selectie op basis van tijdvak."
                Oude = Oude & System.Environment.NewLine
                Oude = Oude & "Geef hieronder de PERIODE waarmee we de uitkomsten weergeven."
                ' Cancel and an empty reply both come back as an empty string and are treated as
                ' period 1 below.
                Dim Reply As String = InputBox(Oude, "Boekingen toekennen aan een periode", "1")
                Me.Refresh()
                If Reply = "" Then Reply = "1"
                Fase = 47
                ' A reply outside 1 to 99 only restores the buttons, without a message. Val("5x")
                ' is 5 and passes, but Convert.ToInt32 then throws and ends in the catch block.
                If Val(Reply) < 1 Or Val(Reply) > 99 Then
                    KnoppenTerug()
                    Exit Sub
                End If
                TVperiode = Convert.ToInt32(Reply)
                ' A date span is reported under a single period. Example: reply "12" gives Pvan =
                ' Ptm = TijdVakPerNr = 12.
                Pvan = TVperiode
                Ptm = TVperiode
                PerNrAanvTijdvak = True
                TijdVakPerNr = TVperiode
                Me.Refresh()
            End If

            If Keuze = 1 Then SamVoeg = True
            ' Show does not wait, so KnoppenTerug runs right away and this form stays usable while
            ' the print screen is open.
            Frm = New Frm_PrintPaww
            Frm.Show()
            KnoppenTerug()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - CmdGo_click"
            KnoppenTerug()
            ErPres()
        End Try
    End Sub
    Private Sub FrmKeuzePer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation, also in date-span mode. GPerVan is disabled then, and
            ' Focus on a disabled control does nothing.
            GPerVan.Focus()
        Catch ex As Exception
            KnoppenTerug()
            Exit Sub
        End Try
    End Sub

    Private Sub Frm_05KeuzePer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            If quitingApplication = False Then
                ' If frm_WerkgeverKies is no longer open, the OpenForms lookup gives Nothing,
                ' setting Visible throws, and ErPres handles it.
                Application.OpenForms("frm_WerkgeverKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - Frm_05KeuzePer_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKeuzePer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' KeyPreview is on, so the form sees keys before the focused control. Enter is turned
            ' into Tab to move to the next field.
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.vendor.example/html/helpdesk/spaww.htm")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - From_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmKeuzePer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Spaww " + ditJaar.ToString + " " + Trim(WG(1))

            GPerVan.Text = "01"
            ' The end period defaults to WG(27), and the date span defaults to the whole year.
            GPerTM.Text = WG(27)
            MebDdVan.Text = "01/01"
            MebDdTm.Text = "31/12"
            ChkHeleJaar.Checked = False
            ' Checking this raises CheckedChanged, which runs KeuzePTP and enables the period
            ' inputs.
            rdb_Periode.Checked = True

            Dim s As String = "Elke keer als u een PaWW overzicht wenst worden alle gemaakte boekingen doorlopen en opgeteld."
            s = s & System.Environment.NewLine
            s = s & "Er wordt geen historie bewaard. "
            s = s & System.Environment.NewLine
            s = s & "Als u kiest voor 1 periode dan kunt u een SEPA maken. "
            lblPicKop.Text = s
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_Periode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_Periode.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            KeuzePTP()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - rdb_Periode_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_TijdVak_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_TijdVak.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            KeuzePTP()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - rdb_TijdVak_CheckedChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Both radio handlers call this. When the choice flips, both buttons raise CheckedChanged, so
    ''' it runs twice. The final state follows whichever button is checked.
    ''' </summary>
    Private Sub KeuzePTP()
        '---------------------------------------------------------------------------------------------------RadioButtons
        Try
            If rdb_Periode.Checked = True Then
                GPerVan.Enabled = True
                GPerTM.Enabled = True
                MebDdVan.Enabled = False
                MebDdTm.Enabled = False
                DtpDdVan.Enabled = False
                DtpDdTm.Enabled = False
                Keuze = 0
                GPerVan.Focus()
            Else
                If rdb_TijdVak.Checked = True Then
                    GPerVan.Enabled = False
                    GPerTM.Enabled = False
                    MebDdVan.Enabled = True
                    MebDdTm.Enabled = True
                    DtpDdVan.Enabled = True
                    DtpDdTm.Enabled = True
                    Keuze = 1
                    MebDdVan.Focus()
                End If
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - Sub KeuzePTP"
            ErPres()
        End Try
    End Sub

    Private Sub ChkHeleJaar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ChkHeleJaar.Checked = True Then
                rdb_TijdVak.Checked = True
                MebDdVan.Text = "01/01"
                MebDdTm.Text = "31/12"
            Else
                rdb_Periode.Checked = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKeuzePer - ChkHeleJaar"
            ErPres()
        End Try
    End Sub

    Private Sub MebDdVan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdVan.Enter
        Try
            ' SelectAll is queued until the current focus and click handling are done; otherwise
            ' the mouse click would place the caret and undo the selection.
            BeginInvoke(New Action(Sub() MebDdVan.SelectAll()))
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
    End Sub
    Private Sub MebDdVan_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdVan.LostFocus
        Try
            If IsDatum(MebDdVan.Text + "/" + ditJaar.ToString) = False Then
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - MebDdVan-lostfocus"
            ErPres()
        End Try
    End Sub
    Private Sub MebDdTm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdTm.Enter
        Try
            BeginInvoke(New Action(Sub() MebDdTm.SelectAll()))
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
    End Sub

    Private Sub MebDdTm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebDdTm.LostFocus
        Try
            If IsDatum(MebDdTm.Text + "/" + ditJaar.ToString) = False Then
                Try
                    ' Focus is pulled back while IsDatum rejects the day/month with ditJaar, so
                    ' the user cannot leave the t/m box with such a value.
                    MebDdTm.Focus()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - MebDdtm-lostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handler only resets to the full year and switches to date-span mode, which then enables
    ''' those inputs through KeuzePTP. Unchecking leaves the current mode and values as they are.
    ''' </summary>
    Private Sub ChkHeleJaar_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkHeleJaar.CheckedChanged
        Try
            If ChkHeleJaar.Checked = True Then
                MebDdVan.Text = "01/01"
                MebDdTm.Text = "31/12"
                rdb_TijdVak.Checked = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - ChkHeleJaar-CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub DtpDdVan_CloseUp(sender As Object, e As EventArgs) Handles DtpDdVan.CloseUp
        Try
            ' The handler is called directly here, because DropDown detached ValueChanged while
            ' the calendar was open, so the box gets the value picked when the calendar closes.
            AddHandler Me.DtpDdVan.ValueChanged, AddressOf Me.DtpDdVan_ValueChanged
            DtpDdVan_ValueChanged(sender, EventArgs.Empty)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub DtpDdVan_DropDown(sender As Object, e As EventArgs) Handles DtpDdVan.DropDown
        Try
            ' Detached so that browsing months in the open calendar does not rewrite the masked
            ' box on every step.
            RemoveHandler Me.DtpDdVan.ValueChanged, AddressOf Me.DtpDdVan_ValueChanged
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub DtpDdVan_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdVan.ValueChanged
        Try
            Dim DagS As String
            Dim MaandS As String

            Fase = 0
            ErBnaam = ""


            Fase = 1
            With DtpDdVan.Value
                Fase = 5
                ' Two-digit day and month fit the ##/## mask. Example: 5 March gives "05/03". The
                ' picker's year is dropped, and CmdGo adds ditJaar.
                DagS = Format(.Day, "00")
                MaandS = Format(.Month, "00")
                Oude = DagS + "/" + MaandS

                Fase = 7
                MebDdVan.Text = Oude
            End With


        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdVan"
            ErPres()
        End Try
    End Sub

    Private Sub DtpDdTm_CloseUp(sender As Object, e As EventArgs) Handles DtpDdTm.CloseUp
        Try
            AddHandler Me.DtpDdTm.ValueChanged, AddressOf DtpDdTm_ValueChanged
            DtpDdTm_ValueChanged(sender, EventArgs.Empty)
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_CloseUp"
            ErPres()
        End Try
    End Sub

    Private Sub DtpDdTm_DropDown(sender As Object, e As EventArgs) Handles DtpDdTm.DropDown
        Try
            ' Same pattern as the van picker: ValueChanged is detached while the calendar is open,
            ' and CloseUp then applies the final value once.
            RemoveHandler Me.DtpDdTm.ValueChanged, AddressOf DtpDdTm_ValueChanged
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm_DropDown"
            ErPres()
        End Try
    End Sub

    Private Sub DtpDdTm_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdTm.ValueChanged
        Try
            Dim DagS As String
            Dim MaandS As String

            Fase = 0
            ErBnaam = ""

            Fase = 1
            ' The picker's text is stored in ErBnaam before the value is converted into the masked
            ' box.
            ErBnaam = DtpDdTm.Text
            Fase = 3

            With DtpDdTm.Value      'DateTime
                Fase = 5
                DagS = Format(.Day, "00")
                MaandS = Format(.Month, "00")
                Oude = DagS + "/" + MaandS

                Fase = 7
                MebDdTm.Text = Oude
            End With

        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmKeuzePer - DtpDdTm"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the busy state set at the start of CmdGo_Click. It is public and has no error
    ''' handling of its own.
    ''' </summary>
    Public Sub KnoppenTerug()
        Me.Cursor = Cursors.Default
        CmdGo.Text = "OK"
        CmdGo.Enabled = True
        CmdTerug.Enabled = True
        CmdExit.Enabled = True
        Me.Refresh()
    End Sub
End Class
