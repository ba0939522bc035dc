Option Explicit On
Imports LogiSal.GeneralFunctions
Imports System.IO
''' <summary>
''' Lists the rows of the shared SB table (rows 1 to SBlaatste, columns 1 to 5) in LH. Deleting
''' writes the unselected rows back to the subs.dat file, clears SB, reloads it through
''' SubsidiesHalen and refills the list.
''' </summary>
Public Class FrmSubHist
    Private Sub FrmSubHist_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' KeyPreview is on, so the form sees keys before its controls. Enter is turned into
            ' Tab so that it moves focus to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.selnodor.nl/html/helpdesk/" & HelpAdres)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - FrmSubHist_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmSubHist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            lblKop.Text = "Geboekte afdrachtverminderingen van " & WG(1).Trim
            LH.Items.Clear()
            Dim teller As Integer = 0
            ' If SBlaatste is zero or less, the loop does not run and the list stays empty.
            For teller = 1 To SBlaatste
                FillListView(teller)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - FrmSubHist_Load"
            ErPres()
        End Try
    End Sub
    Private Sub FillListView(ByVal teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            ' Every row shows the fixed text "AV" in the first column, followed by SB columns 1 to
            ' 5. SB row teller therefore becomes list index teller - 1.
            Dim li As New ListViewItem("AV", 0)
            LH.Items.Add(li)

            li.SubItems.Add(SB(teller, 1))
            li.SubItems.Add(SB(teller, 2))
            li.SubItems.Add(SB(teller, 3))
            li.SubItems.Add(SB(teller, 4))
            li.SubItems.Add(SB(teller, 5))
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - FillListView"
            ErPres()
        End Try
    End Sub
    Private Sub Cmdeind_Click(sender As Object, e As EventArgs) Handles Cmdeind.Click
        Try
            Me.Close()
            FrmSubs.Show()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim teller, w As Integer
            Fase = 10
            If LH.SelectedItems.Count = 0 Then
                MsgBox("U heeft geen regels geselecteerd.", vbOKOnly, "Verwijderen regels.")
                Exit Sub
            End If
            Fase = 20
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            ' CreateText overwrites the existing file, so after this method it holds only the rows
            ' that were not selected.
            Dim EHSubs As StreamWriter = File.CreateText(ErBnaam)
            Dim Lijn As String = ""
            Dim sc As Integer = 0
            ' This loop depends on list index i matching SB row i + 1, which holds because the
            ' list was filled in order starting at SB row 1. Each kept row is written as five
            ' quoted, comma-separated fields, such as "a","b","c","d","e".
            For teller = 0 To LH.Items.Count - 1
                If LH.Items(teller).Selected = True Then Continue For
                Lijn = ""
                For w = 1 To 4
                    Lijn = Lijn & Chr(34) & SB(teller + 1, w) & Chr(34) & Chr(44)
                Next
                Lijn = Lijn & Chr(34) & SB(teller + 1, 5) & Chr(34)
                EHSubs.WriteLine(Lijn)
                sc = sc + 1
            Next
            EHSubs.Flush()
            EHSubs.Close()
            ' The count of rows written is stored here. For example, 5 rows with 2 selected gives
            ' 3.
            SBlaatste = sc
            LH.Items.Clear()
            ' Rows 1 to 1000 are blanked so that values from the old table cannot survive the
            ' reload from the rewritten file.
            For teller = 1 To 1000
                For w = 1 To 5
                    SB(teller, w) = ""
                Next
            Next
            SubsidiesHalen()
            LH.Items.Clear()
            Dim a As Integer = 0
            For a = 1 To SBlaatste
                FillListView(a)
            Next
        Catch ex As Exception
            ErModule = "EHdn - FrmSubsHist - CmdDel_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            instellingen.keuzeMenu = "21"
            CmdPrint.Text = "Moment a.u.b."
            CmdPrint.Enabled = False
            Cmdeind.Enabled = False
            CmdDel.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            ' Show is non-modal and returns at once. The buttons are therefore re-enabled as soon
            ' as FrmPrES opens, not when it closes.
            FrmPrES.Show()
            KnoppenAan()


        Catch ex As Exception
            ' The buttons are also restored on failure, so an error never leaves the form disabled
            ' with a wait cursor.
            KnoppenAan()
            ErModule = "EHdn - FrmSubHist - FillListView"
            ErPres()
        End Try

    End Sub
    Sub KnoppenAan()
        Try
            CmdPrint.Text = "&Print"
            CmdPrint.Enabled = True
            Cmdeind.Enabled = True
            CmdDel.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Refresh()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubHist - Sub KnoppenAan"
            ErPres()
        End Try
    End Sub
End Class
