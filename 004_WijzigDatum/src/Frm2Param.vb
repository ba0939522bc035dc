Imports LogiSal
Public Class Frm2Param
    ''' <summary>
    ''' Because KeyPreview is set, every key reaches this handler first; it resets Fase and ErBnaam,
    ''' turns Enter into Tab so Enter moves to the next field instead of pressing a button, and
    ''' opens the help page on F1 or F2.
    ''' </summary>
    Private Sub Frm2Param_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Return
            End If
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "http://www.payroll-help.example/html/helpdesk/wijzigen_periodedatum_.htm")
                e.SuppressKeyPress = True
                Return
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum - Frm_KeyDown" : GeneralFunctions.ErPres()
        End Try

    End Sub
    Private Sub Frm2Param_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim titel As String = "U bent bezig met administratie " & WgNaam
            titel = titel & Chr(13)
            lbl_FormTitle.Text = titel
            ' LeesWgStam runs before WG is read, so WG(27) and WG(28) hold the stored period
            ' number and period date; both date boxes start with that same stored date.
            LeesWgStam() : Oude = WgNr
            GPeriode.Text = WG(27)
            PDoud.Text = WG(28) : PDnieuw.Text = WG(28)
            ' Boekjaar is the last four characters of the stored date, which is the year part
            ' under the 00/00/0000 mask.
            Boekjaar = Microsoft.VisualBasic.Right((WG(28)), 4)
            ' The checkbox is shown only when the office name setting matches this one value,
            ' compared in upper case; otherwise it stays hidden and BeginddDoen is False later.
            If instellingen.naamKantoor.ToUpper() = "RENVOFEN" Then chk_Begindatum.Visible = True
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm3Percent - FormLoad" : GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        'Afsluiting van dit programma
        GeneralFunctions.QuitApplication()
    End Sub
    Private Sub Cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Vorige.Click
        Try
            Frm1Wg.Show()
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm3Percent - Cmd_VorigeKlik" : GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Dim DTest(2) As String
            ' Oude is reused here as the warning text, which overwrites the value stored in it at
            ' load.
            Oude = "LET OP: Periodedatums zijn van belang voor het bepalen van leeftijden (Aow) e.d. "
            Oude = Oude & Chr(13)
            Oude = Oude & "Daaraan kunnen consequenties verbonden zijn (tabellen e.d.)."
            Oude = Oude & Chr(13)
            Oude = Oude & "Dit wordt NIET gecorrigeerd door deze module."
            Oude = Oude & Chr(13)
            Oude = Oude & "Wilt u doorgaan?"
            Resp = MsgBox(Oude, vbYesNo, "Periodedatum en leeftijd")
            ' Answering No leaves the form open and stores nothing.
            If Resp = vbNo Then
                Exit Sub
            End If
            'Eerst even de datums testen op geldigheid
            'De datums testen op correct formaat
            DTest(1) = PDoud.Text.Replace("-", "/") : DTest(2) = PDnieuw.Text.Replace("-", "/")
            Dim I As Integer
            Dim Fout As Integer
            ' Each date must pass IsDatum and have slashes at positions 3 and 6; the loop stops at
            ' the first bad date and reports its number, 1 for the old date and 2 for the new one.
            For I = 1 To 2
                Fout = 0
                If Not IsDatum(DTest(I)) Then Fout = 1
                If Mid(DTest(I), 3, 1) <> "/" Then Fout = 1
                If Mid(DTest(I), 6, 1) <> "/" Then Fout = 1
                If Fout = 1 Then
                    MsgBox("Datum(formaat) niet goed. Nr. " & I, , "Wijzigen periodedatum")
                    Exit For
                End If
            Next I
            If Fout = 1 Then Exit Sub
            Fout = 0
            ' The comparison uses the normalised texts, so two dates that differ only in dash
            ' versus slash count as equal.
            If DTest(1) = DTest(2) Then
                MsgBox("Datums zijn gelijk aan elkaar", , "Wijzigen periodedatum")
                Exit Sub
            End If
            ' The raw box texts are stored here, not the DTest values, so any dashes stay in DDoud
            ' and DDnw.
            DDoud = PDoud.Text : DDnw = PDnieuw.Text
            PerNr = GPeriode.Text
            Fase = 1 : Bron = Pad
            Fase = 7 : ErBnaam = Bron
            ' A trailing backslash is added only when missing, so "C:\Data" becomes "C:\Data\" and
            ' a path already ending in one is left as it is.
            If Microsoft.VisualBasic.Right(ErBnaam, 1) <> "\" Then
                ErBnaam = ErBnaam & "\"
            End If
            Fase = 8 : BeginddDoen = chk_Begindatum.Checked
            ' All values Frm3Doen needs are stored in the shared variables above before this form
            ' closes.
            Fase = 9 : Me.Close() : Frm3Doen.Show()
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm3Percent - Cmd_VolgendeKlik" : GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        ' Help goes through the F2 branch of the KeyDown handler, which only receives the key
        ' because KeyPreview is set.
        SendKeys.Send("{F2}")
    End Sub
    Private Sub lblNaamInh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub PDnieuw_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles PDnieuw.MaskInputRejected

    End Sub
End Class
