' Stand-in for the portal client's removal of a payslip (LessClass.Helpers.ApiHelpers). A payslip the
' portal holds is kept as <program folder>/LessClass/<CompanyNumber>_<EmployeeNumber>_<period>.slip.
Imports System.IO

Namespace LessClass.Helpers

    Partial Public Class ApiHelpers
        Public Sub DeletePayslip(empl As IEmployee, periode As String)
            Uitvoeren(empl, "_" & periode & ".slip", True, Sub(bestand) File.Delete(bestand))
        End Sub
    End Class

End Namespace
