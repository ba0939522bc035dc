Imports LogiSal.GeneralFunctions
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the window title from Jaar and WgNaam and fills label3 with the explanation. Any
    ''' failure is reported through ErModule and ErPres rather than stopping the form from loading.
    ''' </summary>
    Private Sub FrmLog3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try


            ' Each cosmetic step has its own empty Catch, so a failure there is ignored and the
            ' rest of the load still runs.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try

            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try

            Me.Text = "Samenstellen XML bestand loonaangifte " & Jaar & "  " & WgNaam
            Oude = "Nu wordt de aangifte werkelijk samengesteld."
            ' Chr(13) is a carriage return, which puts each sentence on its own line in label3.
            Oude += Chr(13)
            Oude += "Als er fouten worden geconstateerd dan wordt dat gemeld en worden die fouten meegeprint op de volgende print."
            Oude += Chr(13)
            Oude += "U kunt in het volgende scherm printen en al dan niet de werkelijke aangifte maken."
            Oude += Chr(13)
            Oude += "Bovenaan het volgende scherm vindt u ook knoppen voor het opslaan en/of verzenden van de aangifte."
            Me.label3.Text = Oude
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Leaves without going on. It resets Fase and ErBnaam and records the LoonAangifte module as
    ''' closed for the logged-in user before quitting.
    ''' </summary>
    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            Me.Close()

            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - CmdX_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Moves on to the print and send screen.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Buttons are disabled and the form is repainted before the next form opens, so the
            ' wait cursor and status label show and no second click can fire meanwhile.
            PB1.Visible = False
            ToolStripStatusLabel1.Visible = True
            Me.Cursor = Cursors.WaitCursor
            Me.cmdOK.Enabled = False
            Me.cmdX.Enabled = False
            Me.cmdTerug.Enabled = False
            Me.Refresh()

            VanHist = False
            My.Forms.Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - CmdOK_click"
            ErPres()
        End Try
    End Sub
End Class
