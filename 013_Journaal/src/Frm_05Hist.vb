Imports LogiSal

Public Class frm_05Hist

    ''' <summary>
    ''' Each time the form gets focus, the wait label is hidden and all buttons are enabled again,
    ''' so returning from the print screen undoes what PrintKLik switched off.
    ''' </summary>
    Private Sub frmHist_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ToolStripStatusLabel2.Visible = False
        KnoppenTerug()
    End Sub
    Private Sub frm_05Hist_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing the form by any route resets Fase and ErBnaam before the form goes away.
            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = ""
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - frm_05Hist_FormClosing"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub frmHist_KeyDown(ByVal sender As Object,
ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        GeneralFunctions.Fase = 0
        LogiSal.GeneralFunctions.ErBnaam = ""
        Try
            ' Enter is turned into a Tab so that it moves focus to the next control, and the
            ' original keypress is suppressed so the focused button is not also clicked.
            If e.KeyCode = Keys.Return Then 'Return is de code voor de enter-toets
                SendKeys.Send("{TAB}") 'dit simuleert een echte tab-toets
                'Je kunt hierdoor ook shift-tabben doen!
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/html/helpdesk/Journaal.htm")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - Frm_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frmHist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LogiSal.GeneralFunctions.Fase = 0
            LogiSal.GeneralFunctions.ErBnaam = ""

            GeneralFunctions.Fase = 3
            ' The header text is built in Oude, which serves here as a scratch string, and it
            ' names the employer in WgNr. Oude is emptied afterwards because other code reuses the
            ' same field.
            GeneralFunctions.Oude = "Hieronder ziet u de reeds geboekte journaalposten van " & GeneralFunctions.WgNr
            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
            GeneralFunctions.Oude = GeneralFunctions.Oude & "U kunt er 1 tegelijk printen."
            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
            GeneralFunctions.Oude = GeneralFunctions.Oude & "U kunt er meer selecteren om te verwijderen: Ctrl-Click en Shift-Click"
            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
            lblPicKop.Text = GeneralFunctions.Oude
            GeneralFunctions.Oude = ""

            IndexeerEnPresenteerJN()

            GeneralFunctions.Fase = 51
            ' When PrintKLik has just run, the list row it saved is selected again. If that row no
            ' longer exists, for example because the list is now shorter, the error is swallowed
            ' and nothing is selected. KomtVan is then cleared so that this happens only once.
            If KomtVan = "HISTORIE" Then
                Try
                    lstHist.SelectedIndex = OudListIndexNr
                Catch ex As Exception
                End Try
                KomtVan = ""
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - FrmLoad"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Sub IndexeerEnPresenteerJN()
        Try
            Dim jh(10) As String
            Dim m As Integer
            Dim n As Integer
            Dim n2 As Integer
            Dim j As String
            Dim tst As String
            lstHist.Items.Clear()
            GeneralFunctions.Fase = 7
            'reset boekstuks
            n = 0

            ' index is filled from position 1 upward, and JRNlaatste holds the count, so the list
            ' row at position i always shows the file at index(i + 1).
            JRNlaatste = 0
            j = Dir(GeneralFunctions.Pad & GeneralFunctions.WgNr & "\", FileAttribute.Normal)
            'read all the files in the directory 
            Do While Not j = ""
                ' Only names ending in JRN are kept, in any case, so a file ending in .jrn is also
                ' listed.
                If Not j = "." And Not j = ".." Then
                    tst = UCase(Strings.Right(j, 3))
                    If tst = "JRN" Then
                        n = n + 1
                        index(n) = j
                    End If
                End If
                j = Dir()
            Loop

            JRNlaatste = n

            GeneralFunctions.Fase = 27
            'Sort JRN Files namen Simple Shell Sort
            For m = 1 To JRNlaatste - 1
                For n2 = m To JRNlaatste
                    If index(n2) < index(m) Then
                        ' Oude is borrowed here as the temporary value for the swap.
                        GeneralFunctions.Oude = index(m)
                        index(m) = index(n2)
                        index(n2) = GeneralFunctions.Oude
                    End If
                Next
            Next
            GeneralFunctions.Fase = 33

            n = 0
            For m = 1 To JRNlaatste
                GeneralFunctions.FN = FreeFile()
                GeneralFunctions.Bnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & index(m)
                GeneralFunctions.ErBnaam = GeneralFunctions.Bnaam
                ' n starts at 0 for each file, so jh is refilled from position 1 with the values
                ' of the current file only.
                n = 0
                LeesJournaalKort(GeneralFunctions.Bnaam)
                GeneralFunctions.Fase = 1322
                For Each tst In JournaalHistRij1

                    n = n + 1
                    jh(n) = tst
                Next
                ' The number shown is characters 4 to 6 of the file name, taken as text. A file
                ' whose characters 4 to 6 are "012" is listed as "Nr. 012".
                lstHist.Items.Add("Nr. " & Mid(index(m), 4, 3) & " Periode " & jh(1) & " " & jh(2) & "    Maakdd: " & jh(3))
            Next


        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - Sub IndexeerEnPresenteerJN"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTerug.Click
        Try
            Me.Close()

            frm_05WgKies.Show()

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - CmdTerug-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        Dim n As Integer

        Try
            GeneralFunctions.Fase = 4
            'Gelegenheid geven om eerst te selecteren
            If lstHist.SelectedIndex = -1 Then
                MessKop = "Journaalpost zien/printen."
                MessBody = "Wilt u eerst een journaalpost selecteren door er op te klikken?"
                Antw = MessageBox.Show(MessBody, MessKop _
                           , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lstHist.Focus()
                Exit Sub
            End If

            GeneralFunctions.Fase = 5
            'Sluit Frm_KeuzePer
            frm_05KeuzePer.Close()

            ' Every selected file is deleted before the list is rebuilt, so index still matches
            ' the rows throughout this loop. IndexeerEnPresenteerJN then rereads the folder and
            ' sets JRNlaatste again from the files it finds.
            For n = 0 To lstHist.Items.Count - 1
                If lstHist.GetSelected(n) = True Then

                    GeneralFunctions.ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & index(n + 1)
                    GeneralFunctions.Bnaam = GeneralFunctions.ErBnaam
                    JRNlaatste += -1
                    Kill(GeneralFunctions.Bnaam)
                End If
            Next


            IndexeerEnPresenteerJN()


        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - CmdDel-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Try
            GeneralFunctions.quitingApplication = True
            ' quitingApplication is set before frm_05WgKies is closed, and this form closes after
            ' it.
            GeneralFunctions.CloseForm("frm_05WgKies")
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - CmdExit-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub LstHist_DoubleClick(sender As Object, e As EventArgs) Handles LstHist.DoubleClick
        ' A double-click on an entry does the same as the Zien/Print button.
        PrintKLik()
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        PrintKLik()
    End Sub
    ''' <summary>
    ''' This undoes the wait state that PrintKLik sets up. It is called on activation and from the
    ''' error path of PrintKLik.
    ''' </summary>
    Sub KnoppenTerug()
        Me.Cursor = Cursors.Default
        CmdPrint.Enabled = True
        CmdDel.Enabled = True
        CmdTerug.Enabled = True
        CmdExit.Enabled = True
        ToolStripStatusLabel2.Visible = False
        Me.Refresh()
    End Sub


    Private Sub PrintKLik()
        ' Wijzig muiscursor in uurglas.
        Try

            Dim FrmJPr As Frm_05PrJourn
            Dim regPer As Integer
            Dim regPos As Integer
            Dim reg As Integer
            Dim n As Integer
            'Gelegenheid geven om eerst te selecteren
            If lstHist.SelectedIndex = -1 Then
                MessKop = "Journaalpost zien/printen."
                MessBody = "Wilt u eerst een journaalpost selecteren door er op te klikken?"
                Antw = MessageBox.Show(MessBody, MessKop _
                           , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lstHist.Focus()
                Exit Sub
            End If

            ' The buttons stay disabled while the print form is being prepared, so a second print
            ' or a delete cannot start in the meantime.
            Me.Cursor = Cursors.WaitCursor
            ToolStripStatusLabel2.Visible = True
            CmdPrint.Enabled = False
            CmdDel.Enabled = False
            CmdTerug.Enabled = False


            CmdExit.Enabled = False
            Me.Refresh()
            ' SelectedIndex is 0-based and index is 1-based, hence the + 1.
            n = Me.LstHist.SelectedIndex + 1
            GeneralFunctions.Bnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & index(n)

            ' The period is characters 7 and 8 of the file name. If those two characters are not
            ' digits, Convert.ToInt32 throws, and the Catch restores the buttons.
            Per = Convert.ToInt32(Strings.Mid(index(n), 7, 2))
            Pvan = Per 'dit wordt niet gebruikt
            Ptm = Per 'dit wordt niet gebruikt
            ' Val drops the leading zeros of characters 4 to 6, so "012" becomes 12 before it is
            ' turned into a string.
            HistNr = GeneralFunctions.DoubleToString(Val(Strings.Mid(index(n), 4, 3)))
            Spec = False
            LeesJournaalBoeking(GeneralFunctions.Bnaam, 0)
            'dit was nodig, men de subrutine rekened naar 0 !
            For regPer = 1 To 100
                For regPos = 1 To 100
                    For reg = 1 To 100
                        ' Each regPos and reg that holds a non-zero amount in any period from 1 to
                        ' 100 is flagged in period 0 of Aa. Aa(0, regPos, 0) records that the
                        ' position has content, and Aa(0, regPos, reg) records the line.
                        If Aa(regPer, regPos, reg) <> 0 Then
                            Aa(0, regPos, 0) = 1 'teken dat er iets in zit
                            Aa(0, regPos, reg) = 1 'teken op desbetreffende regel
                        End If
                    Next
                Next
            Next
            'Vastzetten dat per verder niet in dit programma wordt gebruikt!
            GeneralFunctions.Oude = "vanreedsgeboektejps"
            ' These flags, together with OudListIndexNr, tell the print form where it was opened
            ' from. They also let the Load of this form restore the selected row.
            KomtVanHist = True
            VanOude = True
            KomtVanOude = True
            KomtVan = "HISTORIE"
            PrintIsGeboekt = True
            OudListIndexNr = LstHist.SelectedIndex
            VanForm = "JournaalHistorie"
            FrmJPr = New Frm_05PrJourn
            FrmJPr.Show()

            ' The form is hidden rather than closed, so when it is shown again the Activated event
            ' re-enables the buttons.
            Me.Visible = False
            ToolStripStatusLabel2.Visible = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmHist - Sub PrintKLik"

            ' The buttons are restored before the error is presented, so the screen stays usable
            ' after a failed print.
            KnoppenTerug()

            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub LstHist_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstHist.SelectedIndexChanged

    End Sub
End Class
