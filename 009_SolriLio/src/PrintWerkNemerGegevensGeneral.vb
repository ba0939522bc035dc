Imports System.Collections.Generic
Imports C1.Win.C1Report
Imports LogiSal.ReportFunctions
Imports LogiSal.GeneralFunctions
Imports C1.C1Preview
Imports LogiSal.CustomList

''' <summary>
''' Public members of this module are shared by all callers: the help provider, the report helper,
''' option flags, message and input-box holders, and the fixed pick lists below.
''' </summary>
Module PrintWerkNemerGegevensGeneral
    Public myHelpProvider As New HelpProvider
    ''' <summary>
    ''' This is the helper instance FillTableRangeWerknemerGegevens uses to look up the target table
    ''' by name.
    ''' </summary>
    Dim reportFunctions As New LogiSal.ReportFunctions
    Public Veldscheider As String
    ''' <summary>
    ''' ontslagenWerkNemersMeenemen starts True and HistorischInDienstMeenemen starts False, and
    ''' nothing in this module changes either one.
    ''' </summary>
    Public ontslagenWerkNemersMeenemen As Boolean = True
    Public HistorischInDienstMeenemen As Boolean = False
    Public gesorteerdOp As String
    Public MessKop, MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault, InpBoxAntw As String
    ''' <summary>
    ''' Each pick list begins with a placeholder entry ('Nvt', '00=Geen', 'Onbekend of NVT', '-')
    ''' ahead of the real choices, so index 0 is the empty choice.
    ''' </summary>
    Public lstBijtelling() As String =
                            {"Nvt",
                             "Afspraak via wg met Beldienst",
                             "Beschikking Beldienst",
                             "Ander bewijs (bijv. km adm)",
                             "Doorl afw gebruik bestelauto",
                             "Auto zonder co2 uitstoot (kenteken voor 1 januari 2014)",
                             "Uitsluitend zakelijk gebruik bestelauto"}
    ''' <summary>
    ''' The code is written inside the text, so from index 2 the code no longer equals the array
    ''' position: index 2 is '04=Deelvisser' and index 4 is '07=Stagiair'.
    ''' </summary>
    Public lstDienstVerband() As String =
                {"00=Geen",
                 "01 Arbeidsovereenkomst", "04=Deelvisser", "06=Musicus/artiest", "07=Stagiair",
                 "10=WSW-er", "11=Uitzendkracht", "18=Publiekrechtelijke aanstelling", "79=Opting-in regeling",
                 "81=Overige fictieve dienstbetrekkingen", "82=Payrolling"}
    Public lstInvloed() As String = {"Nvt",
                                     "Echtgenoot of familie van de eigenaar of van de DGA (behandeling als DGA)",
                                     "Vorige eigenaar (behandeling als DGA)",
                                     "DGA",
                                     "Oproep/inval zonder verplichting om te komen",
                                     "Oproep/inval met verplichting om te komen"}
    Public lstLagerLoon() As String = {
        "Nvt",
        "Onbetaald verlof",
        "Staking",
        "Ziekte"}
    ''' <summary>
    ''' Here the leading digit of each entry matches its array index, 0 through 6.
    ''' </summary>
    Public lstEindeFlex() As String =
        {"0 Nvt",
         "1 Einde werk/einde contract, geen werk aangeboden",
         "2 Einde werk/einde contract, werk aangeboden",
         "3 Geen einde werk/einde contract, lopend arbeidscontract",
         "4 inlener heeft opdracht ingetrokken",
         "5 Uitzendkracht heeft ontslag genomen",
         "6 Einde werk/einde contract wegens ziekte"}
    Public lstFaseFZ() As String =
        {"Onbekend of NVT",
         "Fase 1 (met uitzendbeding)",
         "Fase 2 (met uitzendbeding)",
         "Fase 3",
         "Fase 4",
         "Wettelijk regime",
         "Ketensysteem",
         "Fase A met uitzendbeding",
         "Fase B",
         "Fase C",
         "Fase A zonder uitzendbeding met loonaansluiting",
         "Fase A zonder uitzendbeding",
         "Fase 1 zonder uitzendbeding",
         "Fase 2 zonder uitzendbeding"}
    ''' <summary>
    ''' Index 0 is '-' and the letters A to L sit at indexes 1 to 12.
    ''' </summary>
    Public lstByzCat() As String =
        {"-",
         "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L"}
    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""
            ' The six start-up settings are copied from gebruiker into instellingen only when
            ' multiUser equals this exact literal; otherwise instellingen keeps its own values.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 848
            ' The file name is appended to Pad with no separator added, so Pad must already end
            ' with a path separator.
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
        Catch ex As Exception
            ' Any exception skips the remaining steps; ErModule gets this routine's label before
            ' ErPres is called.
            LogiSal.GeneralFunctions.ErModule = "PrintWerkNemerGegevens - Starter"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per list item, starting at row 1 and using columns 0 to 8, then adds a blank
    ''' row and a headcount row under them.
    ''' </summary>
    Public Sub FillTableRangeWerknemerGegevens(report As C1PrintDocument, tableName As String, list As List(Of objWerkNemerForPrint))
        ' This value is both the next row to write and, after the loop, one more than the number
        ' of employees written.
        Dim lineNumberInTable As Integer = 1
        Try
            Fase = 0
            ErBnaam = ""
            Dim reportTable As RenderTable
            reportTable = reportFunctions.FindTable(report, tableName)
            ' If no table has that name, the method returns quietly and nothing is written.
            If reportTable Is Nothing Then
                Exit Sub
            End If
            For Each objWn As objWerkNemerForPrint In list
                With reportTable
                    .Cells(lineNumberInTable, 0).Text = objWn.nummer
                    .Cells(lineNumberInTable, 1).Text = objWn.volledigeNaam
                    .Cells(lineNumberInTable, 2).Text = objWn.manVrouw
                    .Cells(lineNumberInTable, 3).Text = objWn.afdeling
                    .Cells(lineNumberInTable, 4).Text = objWn.bsn
                    .Cells(lineNumberInTable, 5).Text = objWn.geboorteDatum
                    .Cells(lineNumberInTable, 6).Text = objWn.inDienst
                    .Cells(lineNumberInTable, 7).Text = objWn.uitDienst
                    .Cells(lineNumberInTable, 8).Text = objWn.eindeContract
                End With
                lineNumberInTable = lineNumberInTable + 1
            Next
            ' With 3 employees, rows 1 to 3 hold the data, row 4 gets a blank in column 1, and row
            ' 5 gets the label in column 1 and '3' in column 2; an empty list puts the blank in
            ' row 1 and '0' in row 2.
            With reportTable
                .Cells(lineNumberInTable, 1).Text = " "
                .Cells(lineNumberInTable + 1, 1).Text = "Aantal werknemers"
                .Cells(lineNumberInTable + 1, 2).Text = (lineNumberInTable - 1).ToString
            End With
        Catch ex As Exception
            ' An exception stops filling at the current row and leaves the rows already written in
            ' place.
            LogiSal.GeneralFunctions.ErModule = "PrintWerkNemerGegevens - FillTableRangeWerknemerGegevens"
            LogiSal.GeneralFunctions.ErPres()
        End Try
    End Sub

End Module
