''' <summary>
''' Het nummer van een nieuwe werknemer van werkgever WgNr: het eerstvolgende vrije nummer, aan te passen. Aanmaken
''' zet het in EmpNr en in de index (EmpDex) en schrijft het werknemerbestand: leeg met alle inhoudingen aan en de
''' reserveringen uit, en een leeg notitieblok (MASRTB.FIX), of na Kopiëren (ArbeidsVerhouding2) een kopie van werknemer AV2Emp van werkgever AV2Wg
''' met zijn looncodes.
''' </summary>
Public Class Frm_NweNr

    Private Sub Frm_NweNr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            WnHoogsteNieuwe = 0
            For i As Integer = 1 To EmpLaatste
                WnHoogsteNieuwe = Math.Max(WnHoogsteNieuwe, ConvertToInt32(Strings.Left(EmpDex(i), 4)))
            Next
            txt_Nummer.Text = (WnHoogsteNieuwe + 1).ToString("0000")
        Catch ex As Exception
            ErModule = "Werknemer - Frm_NweNr - Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Dim nummer As String = txt_Nummer.Text.Trim.PadLeft(4, "0"c)
        Try
            ErBnaam = ""
            Fase = 0
            If nummer.Length <> 4 OrElse Not nummer.All(AddressOf Char.IsDigit) OrElse nummer = "0000" Then
                MessageBox.Show("Geef een nummer van 1 tot en met 9999.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If EmpDex.Skip(1).Take(EmpLaatste).Any(Function(r) Strings.Left(r, 4) = nummer) OrElse IO.File.Exists(Pad & WgNr & "\" & WgNr & "EM" & nummer & ".dat") Then
                MessageBox.Show("Werknemer " & nummer & " bestaat al.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 2
            Dim naarWg As String = WgNr
            If ArbeidsVerhouding2 Then
                WgNr = AV2Wg
                EmpNr = AV2Emp
            Else
                EmpNr = nummer
            End If
            LeesEmpStam()
            LeesEmployeeLoonCodes()
            WgNr = naarWg
            EmpNr = nummer
            If Not ArbeidsVerhouding2 Then
                Emp(58) = New String("0"c, 30)
                Emp(94) = New String("1"c, 30)
                Emp(95) = Emp(94)
                For j As Integer = 111 To 119
                    Emp(j) = "NNN  0000000000000000000"
                Next
            End If
            Fase = 4
            SchrijfEmpStam()
            SchrijfLooncodesWn()
            ErBnaam = Pad & WgNr & "\" & WgNr & "TE" & EmpNr & ".dat"
            IO.File.Copy(Pad & "MASRTB.FIX", ErBnaam, True)
            EmpLaatste += 1
            EmpDex(EmpLaatste) = nummer & " "
            SchrijfEmpDex()
            NweEmp = True
            OpslNweEmp = True
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ErModule = "Werknemer - Frm_NweNr - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub
End Class
