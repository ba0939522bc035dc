Imports System.Windows.Forms
Imports LogiSal

''' <summary>
''' Keys reach the form first because KeyPreview is set in the designer. Values flow in through
''' shared state (WG, Reser, InhKeuze, GaatOmSector) and back out through ProcOud, ProcNw, their
''' text forms and SectOud/SectNieuw.
''' </summary>
Public Class Frm3Procent

    Private Sub Frm3Procent_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Fase and ErBnaam are reset on every key press, before the key itself is examined.
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab, so it moves focus to the next control. Suppressing the key
            ' stops the focused control from also handling Enter.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' F1 and F2 both open the help page. The Help button sends F2, so it ends up here too.
            If (e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1) Then
                Dim TxUrl As String
                TxUrl = "https://www.salarishulp.example/html/helpdesk/Corrigeren_WGpremies.htm"
                Help.ShowHelp(Me, TxUrl)
                e.SuppressKeyPress = True
                Exit Sub
            End If

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm3Procent_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim InhNr As Integer
        Dim WtxTit As String

        Try
            WtxTit = "U bent bezig met administratie " & WgNaam
            WtxTit = WtxTit & vbCr
            lbl_FormTitle.Text = WtxTit

            ' Choices 3 and 4 both index by ChInhNr - 1. Any other InhKeuze value leaves InhNr at
            ' 0.
            If InhKeuze = 0 Then
                InhNr = NrWa
            ElseIf InhKeuze = 1 Then
                InhNr = NrWaoBasis
            ElseIf InhKeuze = 2 Then
                InhNr = NrWaoDiff
            ElseIf InhKeuze = 3 Then
                InhNr = ChInhNr - 1
            ElseIf InhKeuze = 4 Then
                InhNr = ChInhNr - 1
            End If

            ' Each deduction takes 30 slots. For InhNr = 2 the percentage comes from WG(55 + 60) =
            ' WG(115), or from Reser(70) for choice 4. Old and new start equal, so the user must
            ' change one of them.
            If InhKeuze = 4 Then
                GProcOud.Text = Reser(10 + (InhNr * 30))
                GProcNw.Text = Reser(10 + (InhNr * 30))
            Else
                GProcOud.Text = WG(55 + (InhNr * 30))
                GProcNw.Text = WG(55 + (InhNr * 30))
            End If

            If InhKeuze = 4 Then
                lblNaamInh.Text = Reser(2 + (InhNr * 30))
            Else
                lblNaamInh.Text = WG(50 + (InhNr * 30))
            End If

            ' The date test always reads WG, even for choice 4. If the first five characters of
            ' WG(76 + offset), joined with "/" and the integer part of AP(33), pass IsDatum, then
            ' characters 9 to 15 become the new percentage. WG(77 + offset) can override it in the
            ' same way, but only after the first entry has passed.
            If IsDatum(Microsoft.VisualBasic.Left(WG(76 + (InhNr * 30)), 5) _
                       & "/" & Int(AP(33)).ToString) = True Then
                GProcNw.Text = Mid(WG(76 + (InhNr * 30)), 9, 7)

                If IsDatum(Microsoft.VisualBasic.Left(WG(77 + (InhNr * 30)), 5) _
                       & "/" & Int(AP(33)).ToString) = True Then
                    GProcNw.Text = Mid(WG(77 + (InhNr * 30)), 9, 7)
                End If
            End If

            If GaatOmSector = True Then
                GSectOud.Visible = True
                GSectNw.Visible = True
                lblSectOud.Visible = True
                LblSectNw.Visible = True

                ' The last five characters are the current sector code. They prefill both the old
                ' and the new box.
                Oude = Microsoft.VisualBasic.Right(WG(78 + (InhNr * 30)), 5)

                GSectOud.Text = Oude
                GSectNw.Text = Oude
            Else
                GSectOud.Visible = False
                GSectNw.Visible = False
                lblSectOud.Visible = False
                LblSectNw.Visible = False
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub Cmd_Vorige_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cmd_Vorige.Click
        Try
            Frm2Inhoud.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - Cmd_VorigeKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Volgende.Click
        Try
            ' GetalAsDouble reads a decimal comma too; empty or non-numeric text becomes 0. Equality
            ' is tested first, so 0 against 0 gets the "equal" message rather than the zero
            ' message.
            ProcOud = GProcOud.GetalAsDouble
            ProcNw = GProcNw.GetalAsDouble
            ProcOudTx = GProcOud.Text
            ProcNwTx = GProcNw.Text

            If ProcOud = ProcNw Then
                Resp = MsgBox("Als de percentages aan elkaar gelijk zijn, valt er niets te veranderen.", , "Corrigeren premies")
                Exit Sub
            End If

            If ProcOud = 0 Then
                Oude = "LogiSal kan niet corrigeren als eerder geen premie is ingehouden."
                Oude = Oude & Chr(13)
                Oude = Oude & "U zult de boekingen moeten wijzigen via Bereken > Historie."
                Oude = Oude & Chr(13)
                Oude = Oude & "Kies voor einde."
                Resp = MsgBox(Oude)
                Exit Sub
            End If

            ' The sector globals are only written when sectors apply; otherwise they keep whatever
            ' they held before.
            If GaatOmSector = True Then
                SectOud = GSectOud.Text
                SectNieuw = GSectNw.Text
            End If

            ' This form is hidden, not closed, so its instance and entries survive. "Vorige"
            ' closes it instead.
            Me.Hide()
            Frm4Periode.Show()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - Cmd_VolgendeKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")
    End Sub

    Private Sub lblNaamInh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblNaamInh.Click

    End Sub
End Class
