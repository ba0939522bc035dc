' Builds the fund list for the shared list window: a title with the print date and a nine-column
' table filled from listFondsen. SetPrintGegevens must be called before the form loads, because
' VulRapport, reached from the base Load, reads gegevens.
Imports LogiSal
''' <summary>
''' De lijst op alfabet van de fondsen uit fondsen.fix (menu 26 en 31).
''' </summary>
Public Class frm_FondsenLijst
    Inherits frm_LijstPrint
    Dim gegevens As objFondsen

    Public WriteOnly Property SetPrintGegevens() As objFondsen
        Set(value As objFondsen)
            gegevens = value
        End Set
    End Property

    Public Sub New()
        MyBase.New("frm_FondsenLijst", "Fondsenlijst", "Fondsenlijst")
    End Sub

    Protected Overrides Sub VulRapport(ByVal rli As ReportLayOutItems)
        reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
        rli.positionToPreviousControl = True
        Fase = 10
        rli.tableName = "Fondsen" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
        rli.tableColumnHeaders = {"Naam", "Sector", "Franchise", "Maximum", "% wg", "% wn", "Leeftijd", "Jaar", "Controle"}
        rli.tableColumnWidths = {"90mm", "25mm", "22mm", "22mm", "20mm", "20mm", "20mm", "12mm", "15mm"}
        reportFunctions.AddTable(report, rli)
        ' The field names follow the column headers in order; a fund whose naam is Nothing would
        ' print as a bold row.
        PrintFunctions.FillTableRange(report, "Fondsen", gegevens.listFondsen, {"naam", "sector", "franchise", "maximum", "percentageWerkGever", "percentageWerkNemer", "leeftijd", "jaar", "controle"})
    End Sub
End Class
