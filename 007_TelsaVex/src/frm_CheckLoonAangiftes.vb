' Builds the declaration checklist for the shared list window: a title with the print date, a
' 15-column table of employers and periods, a blank line, and a one-column table of the
' declaration files. SetPrintGegevens must run before the form loads, because the base Load calls
' VulRapport, which reads gegevens.
Imports LogiSal
''' <summary>
''' De checklist van de ingediende loon- (menu 28) of pensioenaangiften (menu 32): per werkgever de perioden, daarna de bestanden.
''' </summary>
Public Class frm_CheckLoonAangiftes
    Inherits frm_LijstPrint
    Dim gegevens As objChecklistPensioenLoon

    Public WriteOnly Property SetPrintGegevens() As objChecklistPensioenLoon
        Set(value As objChecklistPensioenLoon)
            gegevens = value
        End Set
    End Property

    Public Sub New()
        MyBase.New("frm_CheckLoonAangiftes", "Checklist aangiften", "ChecklistAangiften")
    End Sub

    Protected Overrides Sub VulRapport(ByVal rli As ReportLayOutItems)
        reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
        rli.positionToPreviousControl = True
        Fase = 10
        rli.tableName = "Perioden" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
        rli.tableColumnHeaders = {"Werkgever", "P1", "P2", "P3", "P4", "P5", "P6", "P7", "P8", "P9", "P10", "P11", "P12", "P13", "Cor"}
        rli.tableColumnWidths = {"70mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "12mm", "15mm"}
        reportFunctions.AddTable(report, rli)
        ' Fifteen fields for fifteen headers, so periode14 lands under "Cor"; a row whose
        ' werkGever is Nothing is printed bold.
        PrintFunctions.FillTableRange(report, "Perioden", gegevens.listCheckListPeriode, {"werkGever", "periode1", "periode2", "periode3", "periode4", "periode5", "periode6", "periode7", "periode8", "periode9", "periode10", "periode11", "periode12", "periode13", "periode14"})
        Fase = 20
        reportFunctions.AddLegeRegel(report, rli, 1)
        ' rli is reused for the second table, so its name, headers and widths are set again and
        ' the font settings are repeated.
        rli.tableName = "Aangiften" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
        rli.tableColumnHeaders = {"Aangiften"}
        rli.tableColumnWidths = {"250mm"}
        reportFunctions.AddTable(report, rli)
        PrintFunctions.FillTableRange(report, "Aangiften", gegevens.listCheckListOverig, {"omschrijving"})
    End Sub
End Class
