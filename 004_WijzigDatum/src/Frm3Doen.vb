' Runs the change as soon as the form loads, using the values the earlier steps left in
' ModWijzigDatum and the loaded WG record. In begin-date mode only the five characters of period
' PerNr in WG(21) are compared and replaced, and nothing else is touched. Otherwise every
' employee's slip file is scanned, only files with a matching STARTSLIP row are written back, and
' WG(28) is updated last. Dates are compared as text after dashes become slashes.
Imports LogiSal

''' <summary>
''' Laatste stap: zet in de boekingen van periode PerNr de periodedatum DDoud op DDnw, en in WG(28) waar
''' periode PerNr die datum heeft; met BeginddDoen de begindatum van periode PerNr in WG(21). LA toont elke
''' wijziging; sluiten beëindigt het programma.
''' </summary>
Public Class Frm3Doen

    Private Sub Frm3Doen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_FormTitle.Text = "U bent bezig met administratie " & WgNaam
        WijzDoen()
    End Sub

    Sub WijzDoen()
        Dim oud As String = DDoud.Replace("-", "/"), nw As String = DDnw.Replace("-", "/")
        Try
            Fase = 10
            LeesWgStam()
            If BeginddDoen Then
                ' Each period takes ten characters of WG(21) starting at position 2: period 3
                ' gives pos 2 + 2 * 10 = 22, so characters 22 to 26 hold its begin date.
                Dim pos As Integer = 2 + (ConvertToInt32(PerNr) - 1) * 10
                If Mid(WG(21), pos, 5).Replace("-", "/") = Microsoft.VisualBasic.Left(oud, 5) Then
                    Mid(WG(21), pos, 5) = Microsoft.VisualBasic.Left(nw, 5)
                    SchrijfWgStam()
                    LA.Items.Add("Begindatum periode " & PerNr & ": " & Microsoft.VisualBasic.Left(oud, 5) & " wordt " & Microsoft.VisualBasic.Left(nw, 5))
                Else
                    LA.Items.Add("Begindatum periode " & PerNr & " is niet " & Microsoft.VisualBasic.Left(oud, 5) & ": niet gewijzigd.")
                End If
                ' Begin-date mode ends here, so it never reaches the slip files, WG(28) or the
                ' "Klaar." line.
                Exit Sub
            End If
            Fase = 20
            LeesEmpDex()
            For h As Integer = 1 To EmpLaatste
                EmpNr = Microsoft.VisualBasic.Left(EmpDex(h), 4)
                ErBnaam = Bron & WgNr & "\" & WgNr & "SL" & EmpNr & ".DAT"
                LeesSlipFile(WgNr, EmpNr)
                Dim gewijzigd As Boolean = False
                For r As Integer = 1 To lsfLaatste
                    ' Val makes period "3" equal "03"; the date must match oud exactly, and every
                    ' matching row in the file is changed.
                    If lsf(r, 1) = "STARTSLIP" AndAlso Val(lsf(r, 2)) = Val(PerNr) AndAlso lsf(r, 3) = oud Then
                        lsf(r, 3) = nw
                        gewijzigd = True
                        LA.Items.Add("Werknemer " & EmpNr & ": periode " & PerNr & " " & oud & " wordt " & nw)
                    End If
                Next
                If gewijzigd Then SchrijfSlipFile(WgNr, EmpNr)
            Next
            Fase = 30
            ' WG(28) changes only when WG(27) holds the same period number as PerNr.
            If Val(WG(27)) = Val(PerNr) AndAlso WG(28) = oud Then
                WG(28) = nw
                SchrijfWgStam()
                LA.Items.Add("Werkgever: periodedatum " & oud & " wordt " & nw)
            End If
            LA.Items.Add("Klaar.")
        Catch ex As Exception
            GeneralFunctions.ErModule = "WijzigDatum(DN) - Frm3Doen - WijzDoen" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Frm3Doen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GeneralFunctions.QuitApplication()
    End Sub
End Class
