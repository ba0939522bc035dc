Option Explicit On
Imports LogiSal.GeneralFunctions

''' <summary>
''' Shows the booked rows of the shared EHB table in the ListView and lets the user print them or
''' delete some of them. Load calls FillListView once for each EHB row from 1 to EHBLaatste, so list
''' index i always matches EHB row i+1, and CmdDel_Click relies on that mapping. A delete writes
''' every unselected row back to the data file, blanks EHB, rereads it through EindheffingenHalen
''' and refills the list. Every handler resets Fase and ErBnaam, and on an exception sets ErModule
''' and calls ErPres.
''' </summary>
Public Class FrmEHhist
    ''' <summary>
    ''' Because KeyPreview is on, the form sees keys before its controls do: Enter becomes Tab to
    ''' move focus, and F1 or F2 opens HelpAdres.
    ''' </summary>
    Private Sub FrmEHhist_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            'toets Enter geeft TAB
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(HelpAdres)
                e.Handled = True
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist - FrmEH_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmEHhist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            lblKop.Text = "Geboekte eindheffingen van " & WG(1).Trim
            LH.Items.Clear()          'initialiseer ListView
            ' When EHBLaatste is zero the loop does not run and the list stays empty.
            For iny = 1 To EHBLaatste
                Call FillListView(iny)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist - FormLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The first column is always "EH"; after it come EHB fields 1, 2, 3, 6, 5, 12, 13, 4 and 15,
    ''' in the order of the headers Per to Jaar.
    ''' </summary>
    Private Sub FillListView(ByVal teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim myItem As New ListViewItem("EH", 0)
            LH.Items.Add(myItem)
            myItem.SubItems.Add(EHB(teller, 1))
            myItem.SubItems.Add(EHB(teller, 2))
            myItem.SubItems.Add(EHB(teller, 3))
            myItem.SubItems.Add(EHB(teller, 6))
            myItem.SubItems.Add(EHB(teller, 5))
            myItem.SubItems.Add(EHB(teller, 12))
            myItem.SubItems.Add(EHB(teller, 13))
            myItem.SubItems.Add(EHB(teller, 4))
            myItem.SubItems.Add(EHB(teller, 15))
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist -FillListView"
            ErPres()
        End Try
    End Sub
    Private Sub Cmdeind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Close()
            ' FrmEH is shown again after this form closes.
            FrmEH.Show()
        Catch ex As Exception
            ErModule = "EHdn - FrmEHhist -Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            ' keuzeMenu "20" tells FrmPrES to print this history.
            instellingen.keuzeMenu = "20"         'ehhist printen
            CmdPrint.Text = "Moment a.u.b."
            CmdPrint.Enabled = False
            Cmdeind.Enabled = False
            CmdDel.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            FrmPrES.Show()
            ' Show returns without waiting for FrmPrES, so the buttons come back at once.
            Call KnoppenAan()
        Catch ex As Exception
            Call KnoppenAan()
            ErModule = "EHdn - FrmEHhist - CmdPrint-click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Undoes the busy state set by CmdPrint_Click; it runs both after a print and after a print
    ''' error.
    ''' </summary>
    Sub KnoppenAan()
        Try
            CmdPrint.Text = "&Print"
            CmdPrint.Enabled = True
            Cmdeind.Enabled = True
            CmdDel.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Refresh()
        Catch ex As Exception
            ErModule = "EHdn - FrmEHHist - Sub KnoppenAan"
            ErPres()
        End Try
    End Sub


    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            If LH.SelectedItems.Count = 0 Then
                MsgBox("U heeft geen regels geselecteerd.", MsgBoxStyle.OkOnly, "Verwijderen regels.")
                Exit Sub
            End If
            Fase = 20
            Dim sw As System.IO.StreamWriter
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            ' CreateText overwrites the file, so afterwards it holds only the kept rows.
            sw = System.IO.File.CreateText(ErBnaam)
            Dim regelH As String = ""
            Dim aantR As Integer = 0
            ' For example, with three rows and only the second selected, EHB rows 1 and 3 are
            ' written and aantR ends at 2.
            For inx = 0 To LH.Items.Count - 1
                If LH.Items(inx).Selected Then Continue For  'skip
                regelH = ""
                For iny = 1 To 14
                    ' Fields 1 to 14 are each quoted and followed by a comma; field 15 closes the
                    ' line without a trailing comma.
                    regelH = regelH & """" & EHB(inx + 1, iny) & ""","
                Next
                regelH = regelH & """" & EHB(inx + 1, 15) & """"
                sw.WriteLine(regelH)
                aantR = aantR + 1
            Next
            sw.Flush()
            sw.Close()
            EHBLaatste = aantR
            LH.Items.Clear()          'initialiseer ListView
            ' All 1000 rows are blanked so that no stale fields remain when EindheffingenHalen
            ' reads the shorter file.
            For iny = 1 To 1000
                For inz = 1 To 15
                    EHB(iny, inz) = ""
                Next
            Next
            Call EindheffingenHalen()
            For iny = 1 To EHBLaatste
                Call FillListView(iny)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmEHHist - CmdDel_Click"
            ErPres()
        End Try
    End Sub


End Class
