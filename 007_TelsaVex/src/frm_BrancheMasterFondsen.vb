' Builds the branch-master report for the shared list window: a title with the print date, the
' info text directly below, then a six-column table filled from listInhoudingen. SetPrintGegevens
' must be called before the form loads, because the base Load reaches VulRapport, which reads
' gegevens.
Imports LogiSal
''' <summary>
''' De branchemasters (*.BRA in Pad): per master de 30 inhoudingen met het gekoppelde fonds (menu 30).
''' </summary>
Public Class frm_BrancheMasterFondsen
    Inherits frm_LijstPrint
    Dim gegevens As objBrancheMasterFondsen

    Public WriteOnly Property SetPrintGegevens() As objBrancheMasterFondsen
        Set(value As objBrancheMasterFondsen)
            gegevens = value
        End Set
    End Property

    Public Sub New()
        MyBase.New("frm_BrancheMasterFondsen", "Branchemaster fondsen", "Branchemasters")
    End Sub

    Protected Overrides Sub VulRapport(ByVal rli As ReportLayOutItems)
        reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
        rli.positionToPreviousControl = True
        reportFunctions.AddText(report, rli, gegevens.info)
        Fase = 10
        rli.tableName = "Branchemasters" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
        rli.tableColumnHeaders = {"Nr", "Inhouding", "Koppeling met", "Fonds wg", "Fonds wn", "Jaar"}
        rli.tableColumnWidths = {"10mm", "60mm", "120mm", "25mm", "25mm", "15mm"}
        reportFunctions.AddTable(report, rli)
        ' The field names must stay in the order of the column headers above; an entry whose
        ' nummer is Nothing prints as a bold heading row.
        PrintFunctions.FillTableRange(report, "Branchemasters", gegevens.listInhoudingen, {"nummer", "naam", "koppelingMet", "fondsWerkGever", "fondsWerkNemer", "jaar"})
    End Sub
End Class
