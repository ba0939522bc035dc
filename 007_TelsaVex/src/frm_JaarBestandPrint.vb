' Builds the annual-file report for the shared list window: a title with the print date, the info
' text below it and a nine-column table filled from listInhoudingen. SetPrintgegevens must be
' called before the form loads, because the base Load calls VulRapport, which reads gegevens.
Imports LogiSal
''' <summary>
''' Het overzicht van het jaarbestand: per werkgever de 30 inhoudingen met het gekoppelde fonds (menu 13 en Print op frm_JaarBestand).
''' </summary>
Public Class frm_JaarBestandPrint
    Inherits frm_LijstPrint
    Dim gegevens As objJaarBestand

    Public WriteOnly Property SetPrintgegevens() As objJaarBestand
        Set(value As objJaarBestand)
            gegevens = value
        End Set
    End Property

    Public Sub New()
        MyBase.New("frm_JaarBestandPrint", "Jaarbestand", "Jaarbestand")
    End Sub

    Protected Overrides Sub VulRapport(ByVal rli As ReportLayOutItems)
        reportFunctions.AddText(report, rli, gegevens.reportTitel & " " & gegevens.printDatum)
        rli.positionToPreviousControl = True
        reportFunctions.AddText(report, rli, gegevens.info)
        Fase = 10
        rli.tableName = "Jaarbestand" : rli.fontSize = 7 : rli.tableHeaderFontBold = True
        rli.tableColumnHeaders = {"Nr", "Inhouding", "Gekoppeld aan", "Actief", "Wg-deel", "Wn-deel", "Fonds wg", "Fonds wn", "Jaar"}
        rli.tableColumnWidths = {"10mm", "55mm", "100mm", "12mm", "18mm", "18mm", "18mm", "18mm", "12mm"}
        reportFunctions.AddTable(report, rli)
        ' The field names follow the column headers in order; an entry without nummer, the
        ' employer heading row, prints bold.
        PrintFunctions.FillTableRange(report, "Jaarbestand", gegevens.listInhoudingen, {"nummer", "naam", "gekoppeldAan", "actief", "werkgeverWgDeel", "werkgeverWnDeel", "fondsWgDeel", "fondsWnDeel", "jaar"})
    End Sub
End Class
