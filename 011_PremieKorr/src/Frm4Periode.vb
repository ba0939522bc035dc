Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Lets the user choose which booked premium lines to correct, and checks that choice before moving
''' on to the log step. Load builds the header text from the selected deduction or reservation.
''' WelNietZichtbaar enables only the inputs of the current mode: all periods (ChkAlles), period
''' numbers (OptKeuze0) or day/month dates (OptKeuze1). Every toggle passes through KeuzeKlik or
''' WelNietZichtbaar, which reset defaults and focus. cmd_Volgende validates the inputs, stores the
''' choice in module-level variables and asks for a Yes/No confirmation; only on Yes does it close
''' the earlier wizard forms and open Frm5Log.
''' </summary>
Public Class Frm4Periode

    ''' <summary>
    ''' KeyPreview is set on the form, so this handler sees keys before the focused control. Enter
    ''' becomes a Tab so it moves to the next field instead of pressing a button, and F1 or F2 open
    ''' the help page.
    ''' </summary>
    Private Sub Frm4Periode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Fase and ErBnaam are reset on every key press, before the key itself is handled.
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.salarishulp.example/html/helpdesk/Corrigeren_WGpremies.htm")
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub Frm4Periode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim MeldTxt As String

            Dim IntVoor As Integer = 0
            MeldTxt = "U bent bezig met administratie " & WgNaam
            MeldTxt += vbCr
            MeldTxt += vbCr

            ' Picks the entry number used below. For InhKeuze 3 and 4 the one-based ChInhNr is
            ' lowered by one, so ChInhNr 3 gives IntVoor 2; any other InhKeuze leaves IntVoor at
            ' 0.
            If InhKeuze = 0 Then
                IntVoor = NrWa
            ElseIf InhKeuze = 1 Then
                IntVoor = NrWaoBasis
            ElseIf InhKeuze = 2 Then
                IntVoor = NrWaoDiff
            ElseIf InhKeuze = 3 Then
                IntVoor = ChInhNr - 1
            ElseIf InhKeuze = 4 Then
                IntVoor = ChInhNr - 1
            End If

            ' Entries are 30 apart: InhKeuze 4 with IntVoor 2 reads Reser(62), and InhKeuze 0 with
            ' IntVoor 2 reads WG(110). InhKeuze 2 shows fixed text and ignores IntVoor.
            If InhKeuze = 2 Then
                MeldTxt += "Inhouding WHK"
            ElseIf InhKeuze = 4 Then
                MeldTxt += "Reservering: " & Reser(2 + IntVoor * 30)
            Else
                MeldTxt += "Inhouding: " & WG(50 + IntVoor * 30)
            End If

            MeldTxt += vbCr

            lbl_FormTitle.Text = MeldTxt

            ' The designer already checks ChkAlles, so setting True again raises no
            ' CheckedChanged; WelNietZichtbaar is therefore called directly to disable the range
            ' inputs.
            ChkAlles.Checked = True
            Call WelNietZichtbaar()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm4Periode - FormLoad"
            Call ErPres()
        End Try
    End Sub

    Private Sub lblNaamInh_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        ' Sends F2 through the form's KeyDown handler, so help is opened in one place only.
        SendKeys.Send("{F2}")
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Call QuitApplication()
    End Sub

    Private Sub Cmd_Vorige_Click(sender As Object, e As EventArgs) Handles Cmd_Vorige.Click
        Try
            ' The form reloads in all-periods mode when reached again, because Load sets ChkAlles.
            Frm3Procent.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm4Periode - Cmd_VorigeKlik"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Dim MeldArr(5) As String

            ' PeriodeKeuze: False = inpositie; True = fysieke periode

            If ChkAlles.Checked Then
                ' With all periods chosen, no input is checked, and Pvan, Ptm, ddvan and ddtm keep
                ' whatever values they had.
                PeriodeKeuze = False
            Else
                PeriodeKeuze = True
                keuze = 0

                MeldArr(1) = "Ingevoerde waarde voor Periode klopt niet."
                MeldArr(2) = "Periode t/m is kleiner dan Periode van."
                MeldArr(3) = "De door u ingevoerde datum bestaat niet"
                MeldArr(4) = "De door u ingevoerde datum bestaat niet"
                MeldArr(5) = "Datum t/m is kleiner dan Datum van."


                ' Periode keuze
                Dim IntInvoer As Integer = 0
                ' If neither option button is checked, the date branch runs, matching
                ' WelNietZichtbaar, which enables the date fields in that case.
                If OptKeuze0.Checked Then
                    keuze = 0
                    ' default: positie
                    If Val(GPerVan.Text) < 0 Then IntInvoer = 1
                    If Val(GPerTm.Text) < 0 Then IntInvoer = 1
                    If Val(GPerTm.Text) < Val(GPerVan.Text) Then IntInvoer = 2
                    If IntInvoer <> 0 Then
                        resp = MsgBox(MeldArr(IntInvoer), MsgBoxStyle.OkOnly, "Invoercontrole")
                        GPerTm.Focus()
                        Exit Sub
                    End If
                    Pvan = ConvertToInt32(GPerVan.Text)
                    Ptm = ConvertToInt32(GPerTm.Text)

                Else
                    ' positieperiode door datum
                    keuze = 1
                    ' controleer datum van
                    oude = MebDdVan.Text & "/" & Int(AP(33)).ToString
                    ' When both dates fail, IntInvoer ends at 4, so only that message is shown and
                    ' focus goes to MebDdTm.
                    If IsDatum(oude) = False Then IntInvoer = 3

                    ' controleer datum tm
                    oude = MebDdTm.Text & "/" & Int(AP(33)).ToString
                    If IsDatum(oude) = False Then IntInvoer = 4

                    ' beide okay, verwerk
                    If IntInvoer <> 0 Then
                        resp = MsgBox(MeldArr(IntInvoer), MsgBoxStyle.OkOnly, "Invoercontrole")
                        If IntInvoer = 3 Then MebDdVan.Focus()
                        If IntInvoer = 4 Then MebDdTm.Focus()
                        Exit Sub
                    Else
                        ddvan = CDatum(MebDdVan.Text & "/" & ditJaar.ToString, "00/00/0000")
                        ddtm = CDatum(MebDdTm.Text & "/" & ditJaar.ToString, "00/00/0000")

                        ' The minute difference is positive when ddvan lies after ddtm, for
                        ' example van 15/03 and t/m 01/03. Equal dates give 0 and are accepted.
                        GeTal = DateDiff("n", ddtm, ddvan)
                        If GeTal > 0 Then IntInvoer = 5
                        If IntInvoer <> 0 Then
                            resp = MsgBox(MeldArr(IntInvoer), MsgBoxStyle.OkOnly, "Invoercontrole")
                            MebDdVan.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            oude = "Alleen boekregels van de gekozen premie met het opgegeven percentage worden gewijzigd."
            oude += vbCr


            oude += "Als u JA kiest worden de boekingen daadwerkelijk veranderd."
            oude += vbCr
            oude += "Dit proces is niet omkeerbaar dus u heeft een kopie gemaakt."
            oude += vbCr
            oude += "Akkoord?"
            ' Answering No keeps the user on this form, but PeriodeKeuze, keuze and the range
            ' variables stay as written above.
            resp = MsgBox(oude, MsgBoxStyle.YesNo, "Corrigeren Premie")
            If resp = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The earlier steps close only after confirmation, so the way back through Vorige
            ' stays open until then.
            Frm0start.Close()
            Frm1Wg.Close()
            Frm2Inhoud.Close()
            Frm3Procent.Close()

            Frm5Log.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm4Periode - Cmd_VolgendeKlik"
            Call ErPres()
        End Try
    End Sub

    Private Sub OptKeuze0_CheckedChanged(sender As Object, e As EventArgs) Handles OptKeuze0.CheckedChanged
        Call KeuzeKlik()
    End Sub

    ''' <summary>
    ''' Both option buttons call this, so one switch runs it twice: once for the button being
    ''' cleared and once for the one being set. Each run resets both ranges to their defaults,
    ''' period 0 up to WG(27) and 01/01 up to the first five characters of WG(28).
    ''' </summary>
    Public Sub KeuzeKlik()
        Try
            GPerVan.Text = "0"
            GPerTm.Text = WG(27)

            MebDdVan.Text = "01/01"
            MebDdTm.Text = Microsoft.VisualBasic.Left(WG(28), 5)
            Call WelNietZichtbaar()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm4Periode - Sub Keuzeklik"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the option buttons raises their CheckedChanged, which calls KeuzeKlik and re-enters
    ''' this method. The second pass finds both already cleared and raises nothing further.
    ''' </summary>
    Public Sub WelNietZichtbaar()
        Try
            If ChkAlles.Checked Then
                OptKeuze0.Checked = False
                OptKeuze1.Checked = False

                OptKeuze0.Enabled = False
                OptKeuze1.Enabled = False
                GPerVan.Enabled = False
                GPerTm.Enabled = False
                MebDdVan.Enabled = False
                MebDdTm.Enabled = False

                cmd_Volgende.Focus()
            Else
                OptKeuze0.Enabled = True
                OptKeuze1.Enabled = True
                If OptKeuze0.Checked = True Then
                    ' geval positie
                    GPerVan.Enabled = True
                    GPerTm.Enabled = True
                    MebDdVan.Enabled = False
                    MebDdTm.Enabled = False
                    GPerVan.Focus()
                Else
                    GPerVan.Enabled = False
                    GPerTm.Enabled = False
                    MebDdVan.Enabled = True
                    MebDdTm.Enabled = True
                    MebDdVan.Focus()
                End If
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm4Periode - Sub WelNietZichtbaar"
            Call ErPres()
        End Try

    End Sub

    Private Sub OptKeuze1_CheckedChanged(sender As Object, e As EventArgs) Handles OptKeuze1.CheckedChanged
        Call KeuzeKlik()

    End Sub

    Private Sub GPerTm_Enter(sender As Object, e As EventArgs) Handles GPerTm.Enter
        Try
            ' SelectAll is deferred with BeginInvoke so it runs after the focus change completes;
            ' otherwise the mouse click that gave focus would place the caret and clear the
            ' selection.
            Me.BeginInvoke(New Action(Sub() GPerTm.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub GPerTm_TextChanged(sender As Object, e As EventArgs) Handles GPerTm.TextChanged

    End Sub

    Private Sub ChkAlles_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAlles.CheckedChanged
        Call WelNietZichtbaar()
    End Sub

    Private Sub GPerVan_Enter(sender As Object, e As EventArgs) Handles GPerVan.Enter
        Try
            Me.BeginInvoke(New Action(Sub() GPerVan.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub GPerVan_TextChanged(sender As Object, e As EventArgs) Handles GPerVan.TextChanged

    End Sub

    Private Sub MebDdVan_Enter(sender As Object, e As EventArgs) Handles MebDdVan.Enter
        Try
            Me.BeginInvoke(New Action(Sub() MebDdVan.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub MebDdVan_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebDdVan.MaskInputRejected

    End Sub

    Private Sub MebDdTm_Enter(sender As Object, e As EventArgs) Handles MebDdTm.Enter
        Try
            Me.BeginInvoke(New Action(Sub() MebDdTm.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub MebDdTm_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebDdTm.MaskInputRejected

    End Sub

End Class
