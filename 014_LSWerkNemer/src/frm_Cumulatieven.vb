''' <summary>
''' De cumulatieven van de werknemer van vóór de eerste boeking (CumEmp; bij opslaan in Emp): 102, 104 (gewerkte
''' uren), 107, 110, 121-130 (uitbetaald per reservering), 131-160 (niet gewerkte uren), 161 (jaarloon), 162,
''' 171-180 (subsidie) en 181-210 (subsidie-uren). Alleen gewijzigde waarden worden gezet, met een punt.
''' </summary>
Public Class frm_Cumulatieven
    ''' <summary>
    ''' Row r of the grid belongs to cumulative nummers(r): both are filled in the same order in
    ''' Load, and cmd_Ok_Click relies on that to write each row back to the right CumEmp entry.
    ''' </summary>
    Private ReadOnly nummers As New List(Of Integer)

    Private Sub frm_Cumulatieven_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            nummers.AddRange({102, 104, 107, 110})
            ' Range(121, 42) yields 121 through 162, so 161 and 162 are included along with the
            ' reservations and the non-worked hours; Range(171, 40) yields 171 through 210.
            nummers.AddRange(Enumerable.Range(121, 42))
            nummers.AddRange(Enumerable.Range(171, 40))
            For Each n As Integer In nummers
                ' Val reads the stored text, so an empty entry shows as 0; the value is then shown
                ' with two decimals and a comma.
                dgv_Cumulatieven.Rows.Add(n & " " & Omschrijving(n), DoubleToDecs(Val(CumEmp(n)), 2).Replace(".", ","))
            Next
        Catch ex As Exception
            ErModule = "Werknemer - frm_Cumulatieven - Load"
            ErPres()
        End Try
    End Sub

    Private Function Omschrijving(ByVal n As Integer) As String
        Select Case n
            Case 104 : Return "Gewerkte uren"
            Case 121 To 130 : Return "Uitbetaald reservering " & (n - 120)
            Case 131 To 160 : Return "Niet gewerkte uren " & (n - 130)
            Case 161 : Return "Jaarloon"
            Case 171 To 180 : Return "Subsidie " & (n - 170)
            Case 181 To 210 : Return "Subsidie-uren " & (n - 180)
        End Select
        ' Numbers not matched above, that is 102, 107, 110 and 162, all get this generic label.
        Return "Cumulatief"
    End Function

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            ErBnaam = ""
            Fase = 0
            For r As Integer = 0 To nummers.Count - 1
                ' The comma is turned back into a period before Val, because Val stops at a comma:
                ' "12,50" gives 12.5, whereas "12,50" given to Val directly would give 12.
                Dim waarde As Double = Val(CStr(dgv_Cumulatieven.Rows(r).Cells(1).Value).Replace(",", "."))
                If waarde <> Val(CumEmp(nummers(r))) Then CumEmp(nummers(r)) = DoubleToDecs(waarde, 2)
            Next
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ErModule = "Werknemer - frm_Cumulatieven - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub
End Class
