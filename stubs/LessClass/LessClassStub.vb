' Stand-in for the employee self-service portal's client (LessClass.Helpers). The portal can't be had
' here: each employee sent is kept as <program folder>/LessClass/<CompanyNumber>_<EmployeeNumber>.txt.
' As the callers read it, LessFoutMelding "404" means the employee is not (or already) there and
' LessFoutnr 999 means the call failed.
Imports System.IO

Namespace LessClass.Helpers

    Public Module LessFouten
        Public LessFoutMelding As String = ""
        Public LessFoutnr As Integer
    End Module

    Public Class IEmployee
        Public CompanyNumber As String
        Public EmployeeNumber As String
        Public DateInService As String
        Public DateOutService As String
        Public EmailAddress As String
        Public FirstName As String
        Public LastName As String
        Public Insertion As String
    End Class

    Public Class ApiHelpers
        Private map As String

        Public Sub GetToken()
            map = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LessClass")
            Directory.CreateDirectory(map)
        End Sub

        Public Sub CreateEmployee(empl As IEmployee)
            Schrijf(empl, False)
        End Sub

        Public Sub UpdateEmployee(empl As IEmployee)
            Schrijf(empl, True)
        End Sub

        Public Sub DeleteEmployeeSoft(empl As IEmployee)
            Uitvoeren(empl, ".txt", True, Sub(bestand) File.Move(bestand, bestand & ".verwijderd"))
        End Sub

        Public Sub DeleteEmployeeHard(empl As IEmployee)
            Uitvoeren(empl, ".txt.verwijderd", True, Sub(bestand) File.Delete(bestand))
        End Sub

        Private Sub Schrijf(empl As IEmployee, bestaat As Boolean)
            Uitvoeren(empl, ".txt", bestaat, Sub(bestand) File.WriteAllLines(bestand, {
                "CompanyNumber=" & empl.CompanyNumber, "EmployeeNumber=" & empl.EmployeeNumber,
                "DateInService=" & empl.DateInService, "DateOutService=" & empl.DateOutService,
                "EmailAddress=" & empl.EmailAddress, "FirstName=" & empl.FirstName,
                "LastName=" & empl.LastName, "Insertion=" & empl.Insertion}))
        End Sub

        ' Runs the action when the employee's file (.txt, or .txt.verwijderd after a soft delete)
        ' exists as expected, else sets "404".
        Private Sub Uitvoeren(empl As IEmployee, soort As String, bestaat As Boolean, actie As Action(Of String))
            LessFoutMelding = ""
            LessFoutnr = 0
            Try
                Dim bestand = Path.Combine(map, empl.CompanyNumber & "_" & empl.EmployeeNumber & soort)
                If File.Exists(bestand) = bestaat Then
                    actie(bestand)
                Else
                    LessFoutMelding = "404"
                End If
            Catch ex As Exception
                LessFoutnr = 999
                LessFoutMelding = ex.Message
            End Try
        End Sub
    End Class

End Namespace
