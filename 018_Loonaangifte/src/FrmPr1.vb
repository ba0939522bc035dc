' Shows an interim print of the counted amounts before the process moves on to Frm3Log2. On load
' it selects the employees whose current-booking amounts for AangifteTijdvak are not all zero and
' appends the totals row. It then lays everything out in a landscape table in the preview document
' CP, one column per amount. Bedragen is the single source of the nine amounts, so their order
' must match the column headings after "Werknemer". Back clears all return data and returns to the
' employer choice.
Imports C1.C1Preview
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Tussenprint van de telling (Frm2Log1): per werknemer de bedragen van het aangiftetijdvak
''' (index 1) en het totaal. Volgende gaat door naar Frm3Log2.
''' </summary>
Public Class FrmPr1

    Private Sub FrmPr1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Me.Text = "Tussenprint loonaangifte " & Jaar & "  " & WgNaam
            Dim kolommen() As String = {"Werknemer", "LnLbPh", "LnSV", "IngLbPh", "PrWAOAof", "PrWhk", "PrAwf", "PrWgf", "BijdrZvw", "WghZvw"}
            Dim rijen As New List(Of Integer)
            ' The first four characters of each EmpDex entry are the employee number. An employee
            ' gets a row only when at least one of the nine amounts is non-zero.
            For i As Integer = 1 To EmpLaatste
                Dim nr As Integer = ConvertToInt32(Strings.Left(EmpDex(i), 4))
                If Bedragen(nr).Any(Function(b) b <> 0) Then rijen.Add(nr)
            Next
            ' Employee 0 holds the totals. It is added last, so the "Totaal" row closes the table
            ' even when no employee qualifies.
            rijen.Add(0)
            Fase = 10
            CP.DefaultUnit = UnitTypeEnum.Mm
            CP.PageLayout.PageSettings.Landscape = True
            Kop(1) = "Tussenprint loonaangifte " & WgNr & " " & WgNaam
            Kop(2) = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            Dim rf As New ReportFunctions
            rf.SetHeaderFooter(CP, rf.GetReportDefaultItems(), Kop, Nothing)
            Dim tabel As New RenderTable(CP)
            For k As Integer = 0 To kolommen.Length - 1
                tabel.Cells(0, k).Text = kolommen(k)
            Next
            For r As Integer = 0 To rijen.Count - 1
                ' Employee numbers are shown with four digits, e.g. 12 becomes "0012".
                tabel.Cells(r + 1, 0).Text = If(rijen(r) = 0, "Totaal", rijen(r).ToString("0000"))
                Dim b() As Double = Bedragen(rijen(r))
                For k As Integer = 0 To b.Length - 1
                    ' The column is k + 1 because column 0 holds the employee number.
                    tabel.Cells(r + 1, k + 1).Text = FormatNumber(b(k), 2)
                Next
            Next
            CP.Body.Children.Add(tabel)
            ' Generate runs only after the table is added, so the preview and a later Print
            ' include it.
            CP.Generate()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - Form_Load"
            ErPres()
        End Try
    End Sub

    Private Function Bedragen(ByVal nr As Integer) As Double()
        Dim t As Integer = AangifteTijdvak
        ' First index 1 reads the current bookings, not the declared history. PrWgaWhk fills the
        ' "PrWhk" column, and the Wgf premium is the sum of its five sub-amounts 0 to 4.
        Return {LnLbPh(1, nr, t), LnSV(1, nr, t), IngLbPh(1, nr, t), PrWAOAof(1, nr, t), PrWgaWhk(1, nr, t), PrAwf(1, nr, t),
                PrWgf(1, nr, t, 0) + PrWgf(1, nr, t, 1) + PrWgf(1, nr, t, 2) + PrWgf(1, nr, t, 3) + PrWgf(1, nr, t, 4), BijdrZvw(1, nr, t), WghZvw(1, nr, t)}
    End Function

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            CP.Print()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - cmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Frm3Log2.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - cmdOK_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            AlleVarLeeg()
            Frm0WgKies.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - cmdTerug_Click"
            ErPres()
        End Try
    End Sub
End Class
