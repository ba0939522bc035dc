''' <summary>
''' Globals of SlipKill, and the removal of bookings, also from the self-service portal (ESS).
''' </summary>
Public Module SlipKillBas
    Public quitingApplication As Boolean
    Public SK(10000) As String
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public AW As Integer
    Public NweEmp As Boolean
    Public ZFgrens As Double
    Public WGnaam As String
    Public ArbeidsVerhouding2 As Boolean
    Public AV2Emp As String
    Public AV2Wg As String
    Public TabNr As Integer
    Public VolgEmp As String = ""
    Public myHelpProvider As New HelpProvider

    ''' <summary>
    ''' Removes the booking now in SL from the portal, when employer WgNr (WG(40), 35th character "1")
    ''' and employee EmpNr (sociaalInformatie.Less = 1) take part in it.
    ''' </summary>
    Public Sub VerwijderBoekingInLess()
        Try
            Fase = 0
            ErBnaam = ""
            If WG(40).Length < 35 OrElse WG(40).Substring(34, 1) <> "1" Then Exit Sub
            LeesEmpStam()
            If sociaalInformatie.Less <> 1 Then Exit Sub
            Fase = 5
            Dim help As New LessClass.Helpers.ApiHelpers
            help.GetToken()
            Dim empl As New LessClass.Helpers.IEmployee
            empl.CompanyNumber = LogiKlantnr & "." & WgNr
            empl.EmployeeNumber = Emp(9).Trim
            help.DeletePayslip(empl, SL(1, 2))
            If LessClass.Helpers.LessFoutnr = 999 Then MessageBox.Show("Fout tijdens verwijderen in ESS: " & LessClass.Helpers.LessFoutMelding)
        Catch ex As Exception
            ErModule = "SlipKill - SlipKillBas - VerwijderBoekingInLess"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes all bookings of employee EmpNr of employer WgNr (the file NNNSLeeee.dat); with ookEss
    ''' each booking is first removed from the portal.
    ''' </summary>
    Public Sub VerwijderBoekingenEmp(ByVal ookEss As Boolean)
        Dim n As Integer
        Dim bestand As String = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat"
        Try
            Fase = 0
            ErBnaam = ""
            If ookEss Then
                LeesSlipFile(WgNr, EmpNr)
                Do
                    n += 1
                    LeesBoeking(n)
                    If SL(1, 1) = "LEEG" Then Exit Do
                    VerwijderBoekingInLess()
                Loop
            End If
            Fase = 10
            ErBnaam = bestand
            IO.File.Delete(bestand)
        Catch ex As Exception
            ErModule = "SlipKill - SlipKillBas - VerwijderBoekingenEmp"
            ErPres()
        End Try
    End Sub
End Module
