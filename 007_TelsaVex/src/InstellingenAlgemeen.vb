Imports LogiSal.GeneralFunctions

Module InstellingenAlgemeen

    Public WgDirectorylaatste As Integer
    Public Engels As Boolean
    Public periode1 As Integer
    Public periode2 As Integer
    ''' <summary>
    ''' P1 and P2 are 1-based character positions set by ZoekInX: P1 is just after the first "&gt;"
    ''' of the found line and P2 is the next "&lt;", so Mid(line, P1, P2 - P1) gives the tag
    ''' content.
    ''' </summary>
    Public P1 As Integer
    Public P2 As Integer
    Public SV(200) As String

    ''' <summary>
    ''' Runs the startup routines once, then picks a screen from instellingen.keuzeMenu and keeps a
    ''' Windows Forms message loop alive for it. Application.Run with a form ends when that form
    ''' closes. The bare Application.Run() used after Show has no main form tied to it, so it keeps
    ''' running until the application is ended elsewhere. A menu value that matches no case makes
    ''' Main simply return. Any exception in startup or in gathering a screen's data is reported
    ''' through ErPres.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Try
            Fase = 0                 '
            ErBnaam = ""             '
            ' StarterAlGedaan makes StartAltijd and Starter run only on the first call of Main, in
            ' that order; later calls go straight to the menu choice.
            If StarterAlGedaan = False Then
                StartAltijd()        '
                Starter()            '
                StarterAlGedaan = True
            End If
            Select Case instellingen.keuzeMenu          'globale variabele uit klbs_Lees.vb
                Case "VanJaarX"      'Reorganiseren, direct na winkelen
                    Dim frm_RO = New frm_Reorg
                    frm_RO.Show()
                    ' If quitingApplication is already True once the form has been shown, no
                    ' message loop is started and Main returns; the employer deletion screen uses
                    ' the same guard.
                    If quitingApplication = False Then Application.Run()
                Case "3"             'Jaarbestand print
                    Dim frm_JB = New frm_JaarBestand
                    frm_JB.Show()
                    Application.Run()
                Case "4"             'Reorganiseren
                    Application.Run(frm_Reorg)
                Case "9"             'Minimumlonen
                    Application.Run(frm_MinimumLonen)
                Case "10"            'Checklist
                    ' The employer index WGdex is sorted first, so the checklist lists employers
                    ' in the order chosen by werkGeverVolgorde.
                    SorteerWg()
                    Application.Run(frm_CheckList)
                Case "13"            'Jaarbestanden
                    Dim frmPrint As New frm_JaarBestandPrint
                    ' The report data is gathered before Show, so the form has its complete print
                    ' object when it opens; in multi-user mode GetJaarBestandGegevens may shrink
                    ' WGdex to one employer.
                    frmPrint.SetPrintgegevens = GetJaarBestandGegevens()
                    frmPrint.Show()
                    Application.Run()
                Case "16"            'Deleten werkgever
                    Dim frm_DW = New frm_DeleteWerkgever
                    frm_DW.Show()
                    If quitingApplication = False Then Application.Run()
                Case "26"           'Fondsen
                    Dim frmFondsen = New frm_FondsenLijst
                    ' Cases 26 and 31 open the same list form with the same fund data.
                    frmFondsen.SetPrintGegevens = GetFondsenGegevens()
                    frmFondsen.Show()
                    Application.Run()
                Case "27"           'Sectorcodes
                    Application.Run(frm_SectorCodesLijst)
                Case "28"           'Pensioenaangiften checklist
                    ' GetPensioenLoonGegevens reads keuzeMenu itself. With menu 28 it builds the
                    ' checklist from the LA wage declaration files, with menu 32 from the other
                    ' XLH declaration files, and it titles the report to match.
                    SorteerWg()
                    Dim frmPensioenChecklist = New frm_CheckLoonAangiftes
                    frmPensioenChecklist.SetPrintGegevens = GetPensioenLoonGegevens()
                    frmPensioenChecklist.Show()
                    Application.Run()
                Case "29"           'Check BoekingenKies
                    Application.Run(frm_CheckBoekingenKies)
                Case "30"           'Branchemaster Fondsen
                    Dim frmFondsen = New frm_BrancheMasterFondsen
                    frmFondsen.SetPrintGegevens = GetBrancheMasterGegevens()
                    frmFondsen.Show()
                    Application.Run()
                Case "31"           'Fondsen codes
                    Dim frmFondsenLijst = New frm_FondsenLijst
                    frmFondsenLijst.SetPrintGegevens = GetFondsenGegevens()
                    frmFondsenLijst.Show()
                    Application.Run()
                Case "32"           'Loonaangiftes checklist
                    SorteerWg()
                    Dim frmLoonaangiftesChecklist = New frm_CheckLoonAangiftes
                    frmLoonaangiftesChecklist.SetPrintGegevens = GetPensioenLoonGegevens()
                    frmLoonaangiftesChecklist.Show()
                    Application.Run()
            End Select
        Catch ex As Exception
            ErModule = "Instellingen - Main - StartAltijd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the employer index WGdex in place over indices 0 to WGDexlaatste. Each entry starts
    ''' with a three-character employer number followed by a space. With werkGeverVolgorde "1" the
    ''' sort must be on the name, so the number is moved to the end before sorting and back to the
    ''' front afterwards.
    ''' </summary>
    Public Sub SorteerWg()
        Try
            Fase = 323
            If instellingen.werkGeverVolgorde = "1" Then
                Fase = 325
                For i = 1 To WGDexlaatste
                    ' Five spaces are appended so that Substring(4) still works on an entry that
                    ' holds only a number, and so the number ends up a fixed distance from the
                    ' end.
                    WGdex(i) += "     "
                Next
                For i = 1 To WGDexlaatste
                    ' Example: "123 Bakker", padded to "123 Bakker     ", becomes "Bakker
                    ' 123", so the name is what the sort compares.
                    WGdex(i) = WGdex(i).Substring(4) & " " & WGdex(i).Substring(0, 3)
                Next
                Fase = 327
                ' The sort covers index 0 as well, although the two loops above did not pad or
                ' rotate index 0.
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
                For i = 1 To WGDexlaatste
                    ' The last three characters come back to the front as the number, and the last
                    ' eight characters are dropped: the number, the joining space and four of the
                    ' five pad spaces. So "Bakker      123" (15 characters) becomes "123 Bakker ",
                    ' keeping one pad space.
                    WGdex(i) = WGdex(i).Substring(WGdex(i).Length - 3) & " " & WGdex(i).Substring(0, WGdex(i).Length - 8)
                Next
            Else
                Fase = 333
                ' Without the name order the entries are sorted as they stand, which orders them
                ' by their leading three-character number.
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - Main - SorteerWg"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the shared settings for this module. In multi-user mode the per-user last-opened
    ''' and ordering choices of gebruiker replace those in instellingen, and the help file is set to
    ''' lshelp13.chm in folder Pad. SluitInstellingen copies the same four values back.
    ''' </summary>
    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""
            ' The copy happens only when multiUser holds exactly this value; any other value
            ' leaves instellingen as it was read.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
            End If
            Fase = 30
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - Starter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Its HelpNamespace is set by Starter.
    ''' </summary>
    Public myHelpProvider As New HelpProvider
    ''' <summary>
    ''' Slots 1 to 10 hold the lines of mail.fix; neither of the two routines below fills or writes
    ''' slot 0.
    ''' </summary>
    Public BasisGegevens(10) As String
    ''' <summary>
    ''' Reads mail.fix line by line into BasisGegevens from slot 1, removing every double quote. A
    ''' file with more than ten lines runs past the array's upper bound; the exception goes to
    ''' ErPres, and the lines read before it are kept.
    ''' </summary>
    Public Sub LeesMailGegevens()   'mail.fix
        Dim i As Integer = 1
        Try
            Fase = 0
            ErBnaam = Pad & "mail.fix"
            Using Invoer As New System.IO.StreamReader(ErBnaam)
                Do While Invoer.EndOfStream = False
                    BasisGegevens(i) = Invoer.ReadLine.Replace(ControlChars.Quote, "")
                    i += 1
                Loop
            End Using
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesMailGegevens"
            ErPres()
        End Try
    End Sub

    Public mailBestandNaam As String
    ''' <summary>
    ''' Writes slots 1 to 10 of BasisGegevens back to mail.fix, each wrapped in double quotes, so
    ''' that LeesMailGegevens can strip them again on the next read.
    ''' </summary>
    Public Sub SchrijfmailGegevens()
        Dim i As Integer
        Try
            Fase = 0
            ErBnaam = Pad & "mail.fix"
            Fase = 10
            ' The quotes are added inside the array itself, so after this call BasisGegevens holds
            ' quoted values. A second write without a fresh LeesMailGegevens adds another pair
            ' around each value. An unset slot (Nothing) concatenates as an empty string and comes
            ' out as two quotes.
            For i = 1 To BasisGegevens.GetLength(0) - 1
                BasisGegevens(i) = ControlChars.Quote & BasisGegevens(i) & ControlChars.Quote
            Next
            Fase = 20
            Using Uitvoer As New System.IO.StreamWriter(ErBnaam)
                ' The file always gets exactly ten lines, one per slot, and any existing mail.fix
                ' is overwritten.
                For i = 1 To 10
                    Uitvoer.WriteLine(BasisGegevens(i))
                Next
            End Using
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SchrijfmailGegevens"
            ErPres()
        End Try
    End Sub

    'fondsen.fix
    Public Sub LeesFondsen()
        ' Loads fondsen.fix into the shared table lvp6. Each line is split on semicolons, and
        ' field n goes to column n+1 of the next row, starting at row 1. LvpLaatste is set to the
        ' number of rows read. Reading stops at the first line containing EINDE or at end of file.
        ' Rows are overwritten, not cleared, so columns past the fields of a shorter line keep
        ' earlier values. If reading fails, LvpLaatste keeps its previous value.
        Dim ingelezen As String, uitgelezen() As String
        Dim i As Integer, rijnR As Integer = 1
        Try
            Fase = 0
            ErBnaam = Pad & "fondsen.fix"
            Using invoer As New System.IO.StreamReader(ErBnaam)
                Do While invoer.EndOfStream = False
                    ingelezen = invoer.ReadLine()
                    If ingelezen.IndexOf("EINDE") <> -1 Then Exit Do
                    uitgelezen = ingelezen.Split(";"c)
                    For i = 0 To uitgelezen.GetLength(0) - 1
                        lvp6(rijnR, i + 1) = uitgelezen(i)
                    Next
                    rijnR = rijnR + 1
                Loop
            End Using
            LvpLaatste = rijnR - 1
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesFondsen"
            ErPres()
        End Try
    End Sub

    Public Function GetBoekJaar() As String
        Try
            Fase = 0
            ErBnaam = Pad & "algperc.fix"
            Dim readText() As String = System.IO.File.ReadAllLines(ErBnaam)
            GetBoekJaar = readText(32)
        Catch ex As Exception
            ErModule = "Instellingen - instellingenAlgemeen - GetBoekJaar"
            ErPres()
            GetBoekJaar = ""
        End Try
    End Function

    Public AzlPnr As String

    ''' <summary>
    ''' Procedure sorteert een multiarray op kolom met index waarde
    ''' array moet string zijn
    ''' </summary>
    ''' <param name="array">Array met onsorted gegevens</param>
    ''' <param name="columnIndex">kolom op basis waarvan array gesorteerd wordt</param>
    ''' <param name="lastColumn"> den laatste kolom van de array</param>
    ''' <param name="lastRow">De vooraf gezette laatste rij</param>
    ''' <remarks> </remarks>
    Public Sub SortMultiArray(ByRef array(,) As String, ByVal columnIndex As Integer, ByVal lastColumn As Integer, Optional ByVal lastRow As Integer = 0)
        ' This is an exchange sort. Every row ri is compared with every later row, and when the
        ' later row holds a smaller upper-cased key in columnIndex, columns 1 to lastColumn of the
        ' two rows are swapped. Row 0 and column 0 are never touched, and the work grows with the
        ' square of lastRow. A Nothing key cell makes ToUpper throw, which ends the sort partway
        ' through via ErPres.
        Dim tempStr As String
        Dim ri As Integer, ri2 = 0, ci As Integer
        Try
            Fase = 0
            ErBnaam = ""
            ' With lastRow left at its default of 0 nothing is sorted, so callers must pass their
            ' row count.
            If lastRow = 0 Then Exit Sub
            For ri = 1 To lastRow
                For ri2 = ri + 1 To lastRow
                    If array(ri2, columnIndex).ToUpper < array(ri, columnIndex).ToUpper Then
                        For ci = 1 To lastColumn
                            tempStr = array(ri, ci)
                            array(ri, ci) = array(ri2, ci)
                            array(ri2, ci) = tempStr
                        Next
                    End If
                Next ri2
            Next ri
        Catch ex As Exception
            ErModule = "Instellingen - instellingenAlgemeen - SortMultiArray"
            ErPres()
        End Try
    End Sub



    ''' <summary>
    ''' Sector codes come from the same fondsen.fix file; LeesFondsen2006 does the reading, called
    ''' with False and an empty string.
    ''' </summary>
    Public Sub LeesSectorCodes()
        Try
            Fase = 0
            ErBnaam = Pad & "fondsen.fix"
            Fase = 10
            LeesFondsen2006(False, "")
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - LeesSectorCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the alphabetical fund list report. It loads fondsen.fix into lvp6, sorts rows 1 to
    ''' LvpLaatste on column 2 (the value shown as the name) across 23 columns, and turns each row
    ''' into an objFondsGegevens. The sort rearranges lvp6 in place, so after this call the lvp6 row
    ''' numbers no longer follow file order. On error the partly filled report object is returned.
    ''' </summary>
    Private Function GetFondsenGegevens() As objFondsen
        Dim objFondsen As New objFondsen
        Dim fondsGegevens As objFondsGegevens
        Dim sectorKort As String, rij As Integer
        Try
            Fase = 0
            ErBnaam = ""
            objFondsen.reportTitel = "Lijst op alfabet van de fondsen."
            objFondsen.printDatum = " Geprint op " & Date.Today.ToLongDateString & " " & Microsoft.VisualBasic.TimeOfDay.ToLongTimeString
            LeesFondsen()
            SortMultiArray(lvp6, 2, 23, LvpLaatste)
            For rij = 1 To LvpLaatste
                fondsGegevens = New objFondsGegevens
                fondsGegevens.naam = lvp6(rij, 2)
                'sectorCode
                If lvp6(rij, 4).IndexOf("WNSWA*") <> -1 Then
                    ' For a WNSWA* row the short code is built from the last five characters of
                    ' column 15. For example, a column ending in "04101" gives "SR041-01". If
                    ' column 15 is shorter than five characters, Substring throws and the list
                    ' ends there.
                    sectorKort = lvp6(rij, 15).Substring(lvp6(rij, 15).Length - 5)
                    sectorKort = "SR" & sectorKort.Substring(0, 3) & "-" & sectorKort.Substring(sectorKort.Length - 2)
                Else
                    ' Other rows whose column 4 contains WNS get no sector text; every remaining
                    ' row shows column 4 as it is.
                    If lvp6(rij, 4).IndexOf("WNS") <> -1 Then
                        sectorKort = ""
                    Else                            'gewoon fonds
                        sectorKort = lvp6(rij, 4)
                    End If
                End If
                fondsGegevens.sector = sectorKort
                ' Franchise and maximum are formatted with two decimals, and the employer and
                ' employee percentages with four.
                fondsGegevens.franchise = LogiSal.GeneralFunctions.FormatNumber(lvp6(rij, 5), 2, False, False, False, 0)
                fondsGegevens.maximum = LogiSal.GeneralFunctions.FormatNumber(lvp6(rij, 6), 2, False, False, False, 0)
                fondsGegevens.percentageWerkGever = LogiSal.GeneralFunctions.FormatNumber(lvp6(rij, 7), 4, False, False, False, 0)
                fondsGegevens.percentageWerkNemer = LogiSal.GeneralFunctions.FormatNumber(lvp6(rij, 8), 4, False, False, False, 0)
                fondsGegevens.leeftijd = lvp6(rij, 12)
                fondsGegevens.jaar = lvp6(rij, 3)
                fondsGegevens.controle = lvp6(rij, 1)               '
                objFondsen.listFondsen.Add(fondsGegevens)
            Next rij
            GetFondsenGegevens = objFondsen
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetFondsenGegevens"
            ErPres()
            GetFondsenGegevens = objFondsen
        End Try
    End Function

    Private Function GetBrancheMasterGegevens() As objBrancheMasterFondsen
        Dim objBrancheMasterFondsen As New objBrancheMasterFondsen
        Dim bmStam(200, 2) As String         'Lijst met werkgevers
        Dim gevondenPa120 As Boolean, posPa120 As Integer
        Dim regelNr As Integer, posFonds As Integer
        Dim werkst As String, brKeyBoek As Integer
        Dim wg1 As Integer = 0
        Dim fileArray() As String
        Dim rij As Integer, pos As Integer = 0
        Dim brancheMasterInhoudingGegevens As objBrancheMasterInhoudingen, inhouding As Integer
        Dim branchemasterFondsGegevens As objBrancheMasterInhoudingen
        Try
            Fase = 0
            ErBnaam = ""
            objBrancheMasterFondsen.reportTitel = "Branchemaster fondsen"
            objBrancheMasterFondsen.printDatum = " Geprint op " & Date.Today.ToLongDateString & " " & Microsoft.VisualBasic.TimeOfDay.ToLongTimeString
            objBrancheMasterFondsen.info = "SR = Sectorcode(3) en risicogroep(2)"
            LeesFondsen()
            Fase = 10
            fileArray = System.IO.Directory.GetFiles(Pad)
            For Each fileString As String In fileArray
                ' The last three characters are compared in upper case, so both bra and BRA match.
                ' Up to 200 files fit in bmStam; a 201st file sends the report to the error
                ' handler.
                If fileString.Substring(fileString.Length - 3).ToUpper = "BRA" Then        'is .Bra file
                    pos = pos + 1
                    bmStam(pos, 1) = fileString
                End If
            Next
            wg1 = pos
            For rij = 1 To wg1
                regelNr = 0 : posFonds = 0
                ErBnaam = bmStam(rij, 1)
                Using inVar As New System.IO.StreamReader(ErBnaam)
                    Do While inVar.EndOfStream = False
                        regelNr = regelNr + 1
                        werkst = inVar.ReadLine.Replace(ControlChars.Quote, "")
                        ' Only the first 950 lines are kept in WG. The highest line used below is
                        ' 29 * 30 + 73 = 943, so the cap covers all 30 deduction blocks. WG lines
                        ' that a shorter file does not reach keep the previous file's values.
                        If regelNr <= 950 Then WG(regelNr) = werkst
                        If werkst.ToUpper = "WNSWA*" Then
                            gevondenPa120 = True : posPa120 = regelNr
                        End If
                        If gevondenPa120 And regelNr = posPa120 + 21 Then posFonds = ConvertToInt32(werkst)
                    Loop
                End Using
                ''Zit koppeling fonds aan keuze
                If posFonds > 0 Then
                    ' Column 15 of that fund row is searched for "=", and the three characters
                    ' after it are put in front of bmStam(rij, 2).
                    werkst = lvp6(posFonds, 15)
                    brKeyBoek = werkst.IndexOf("=")
                    If brKeyBoek <> -1 Then
                        bmStam(rij, 2) = werkst.Substring(brKeyBoek + 1, 3) & " " & bmStam(rij, 2)
                    End If
                End If
                brancheMasterInhoudingGegevens = New objBrancheMasterInhoudingen
                brancheMasterInhoudingGegevens.naam = WG(1)
                objBrancheMasterFondsen.listInhoudingen.Add(brancheMasterInhoudingGegevens)
                Fase = 40
                For inhouding = 0 To 29
                    branchemasterFondsGegevens = New objBrancheMasterInhoudingen
                    branchemasterFondsGegevens.nummer = (inhouding + 1).ToString
                    ' For deduction index 2, for example, the name is WG(110), the shares are
                    ' WG(115) and WG(116), and the fund key is WG(133).
                    branchemasterFondsGegevens.naam = WG(inhouding * 30 + 50)
                    Fase = 50
                    brKeyBoek = ConvertToInt32(WG(inhouding * 30 + 73))
                    ' A key of 0 marks an unlinked deduction: it is shown as "-", with no shares
                    ' or year filled.
                    If brKeyBoek <> 0 Then
                        branchemasterFondsGegevens.koppelingMet = lvp6(brKeyBoek, 2)
                        ' The column 15 text is appended only when that cell is set, longer than
                        ' two characters and starts with SR; other funds show just their name.
                        If Not IsNothing(lvp6(brKeyBoek, 15)) AndAlso lvp6(brKeyBoek, 15).Length > 2 AndAlso lvp6(brKeyBoek, 15).Substring(0, 2) = "SR" Then
                            branchemasterFondsGegevens.koppelingMet &= " : " & lvp6(brKeyBoek, 15)
                        End If
                        branchemasterFondsGegevens.fondsWerkGever = WG(inhouding * 30 + 55)
                        branchemasterFondsGegevens.fondsWerkNemer = WG(inhouding * 30 + 56)
                        branchemasterFondsGegevens.jaar = lvp6(brKeyBoek, 3)
                    Else
                        branchemasterFondsGegevens.koppelingMet = "-"
                    End If
                    objBrancheMasterFondsen.listInhoudingen.Add(branchemasterFondsGegevens)
                Next inhouding
            Next rij
            Return objBrancheMasterFondsen
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetBrancheMasterGegevens"
            ErPres()
            Return objBrancheMasterFondsen
        End Try
    End Function

    ''' <summary>
    ''' Builds the year file report per employer. It reads the general percentages, the funds into
    ''' lvp6 and the employer index WGdex. Then, for each employer, it lists the 30 deduction blocks
    ''' with the linked fund's name, code, shares and year. Each block has the same layout as in
    ''' GetBrancheMasterGegevens, and offset 1 is read as the active flag. The title and info line
    ''' are the same as in the branch master report.
    ''' </summary>
    Public Function GetJaarBestandGegevens() As objJaarBestand
        Dim objJaarBestand As New objJaarBestand
        Dim jaarBestandStam(10000, 8) As String         'Lijst met werkgevers
        Dim rij As Integer, pos As Integer = 0, BkeyJB As Integer
        Dim jaarBestandInhouding As objJaarBestandInhouding, inhouding As Integer
        Dim jaarBestandFonds As objJaarBestandInhouding
        Try
            Fase = 0
            ErBnaam = ""
            objJaarBestand.reportTitel = "Branchemaster fondsen"
            objJaarBestand.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & Microsoft.VisualBasic.TimeOfDay.ToLongTimeString
            objJaarBestand.info = "SR = Sectorcode(3) en risicogroep(2)"
            LeesAlgpercFix()         '
            LeesFondsen()
            LeesWgDex()

            'Bij multiuser toegang tot 1 werkgever
            If instellingen.multiUser = "199959" Then
                ' A user limited to one employer has alleenToegangTot set to a three-character
                ' number from 1 to 999. The WGdex entry whose first three characters match is
                ' moved to slot 1 and WGDexlaatste is set to 1, so only that employer is reported.
                ' The shared WGdex stays shortened after this call. If no entry matches, the count
                ' is set to 0 and no employer is listed.
                If Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000 And Len(gebruiker.alleenToegangTot) = 3 Then           'is nummer bij alleentoegangtot ingevuld 
                    Oude = ""
                    For rij = 1 To WGDexlaatste
                        If WGdex(rij).Substring(0, 3) = gebruiker.alleenToegangTot Then
                            Oude = WGdex(rij)
                            Exit For
                        End If
                    Next rij
                    If Oude <> "" Then                                                  'is spsel gedaan
                        WGdex(1) = Oude
                        WGDexlaatste = 1

                    Else
                        WGDexlaatste = 0
                    End If
                End If
            End If

            For rij = 1 To WGDexlaatste
                pos = pos + 1
                ' WgNr is a shared field set just before the parameterless LeesWgStam call; the WG
                ' lines read right after belong to this employer.
                WgNr = WGdex(rij).Substring(0, 3)
                LeesWgStam()
                jaarBestandInhouding = New objJaarBestandInhouding
                jaarBestandInhouding.naam = WG(1)
                objJaarBestand.listInhoudingen.Add(jaarBestandInhouding)
                For inhouding = 0 To 29
                    jaarBestandFonds = New objJaarBestandInhouding
                    jaarBestandFonds.nummer = (inhouding + 1).ToString
                    jaarBestandFonds.naam = WG(inhouding * 30 + 50)
                    BkeyJB = ConvertToInt32(WG(inhouding * 30 + 73))
                    If BkeyJB <> 0 Then
                        jaarBestandFonds.gekoppeldAan = lvp6(BkeyJB, 2)
                        ' Funds with SR anywhere in column 15 show that column after the name;
                        ' other funds show their trimmed column 4 instead.
                        If Not IsNothing(lvp6(BkeyJB, 15)) AndAlso lvp6(BkeyJB, 15).ToString.IndexOf("SR") <> -1 Then
                            jaarBestandFonds.gekoppeldAan &= "  " & lvp6(BkeyJB, 15)
                        Else
                            jaarBestandFonds.gekoppeldAan &= "  " & lvp6(BkeyJB, 4).Trim
                        End If
                        jaarBestandFonds.actief = WG(inhouding * 30 + 51)
                        jaarBestandFonds.werkgeverWgDeel = WG(inhouding * 30 + 55)
                        jaarBestandFonds.werkgeverWnDeel = WG(inhouding * 30 + 56)
                        ' Next to the employer's own shares from WG, the report shows the fund's
                        ' employer and employee percentages from columns 7 and 8.
                        jaarBestandFonds.fondsWgDeel = lvp6(BkeyJB, 7)
                        jaarBestandFonds.fondsWnDeel = lvp6(BkeyJB, 8)
                        jaarBestandFonds.jaar = lvp6(BkeyJB, 3)
                    Else
                        jaarBestandFonds.gekoppeldAan = "-"
                    End If
                    objJaarBestand.listInhoudingen.Add(jaarBestandFonds)
                Next inhouding
            Next rij
            Return objJaarBestand
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetJaarBestandGegevens"
            ErPres()
            Return objJaarBestand
        End Try
    End Function


    ''' <summary>
    ''' Builds the declaration checklist. For each employer in WGdex it loads the employer data,
    ''' works out the sector name and fills one period row, marking the period columns from the
    ''' files in the employer's folder. Menu 28 uses IndexeerLoonAangifte, and every other menu uses
    ''' IndexeerPensioenAangifte. Both also add detail lines to listCheckListOverig. LeesFondsen
    ''' runs first because GetSectorNaam looks up fund names in lvp6.
    ''' </summary>
    Private Function GetPensioenLoonGegevens() As objChecklistPensioenLoon
        Dim objChecklistPensioenLoon As New objChecklistPensioenLoon
        Dim sectorNaam As String, posSector As Integer, wg1 As String
        Dim objCheckListPeriode As objChecklistPeriode
        Dim rij As Integer
        Try
            Fase = 0
            ErBnaam = ""
            ' Menu 32 chooses the pension title and the note about declarations kept without
            ' history; every other menu gets the wage declaration title.
            If instellingen.keuzeMenu = "32" Then
                objChecklistPensioenLoon.reportTitel = "Checklist pensioenaangiften. "
                objChecklistPensioenLoon.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & Microsoft.VisualBasic.TimeOfDay.ToLongTimeString & System.Environment.NewLine & System.Environment.NewLine & "Let op, met betrekking tot pensioenaangiften TKP Bakkers, Landbouw en Recreatie wordt er door LogiSal geen geschiedenis bijgehouden."
            Else
                objChecklistPensioenLoon.reportTitel = "Checklist loonaangiften. "
                objChecklistPensioenLoon.printDatum = "Geprint op " & Date.Today.ToLongDateString & " " & Microsoft.VisualBasic.TimeOfDay.ToLongTimeString
            End If
            LeesFondsen()
            For rij = 1 To WGDexlaatste
                WgNr = WGdex(rij).Substring(0, 3)
                LeesWgStam()
                ' InStr is 1-based, so for WG(52) = "ABC-12" the dash is at 4 and wg1 becomes
                ' "ABC". With no dash, or a dash in first position, the whole trimmed value is
                ' used, and a result shorter than two characters becomes empty.
                posSector = InStr(WG(52), "-")
                If posSector > 1 Then
                    wg1 = WG(52).Substring(0, posSector - 1)
                Else
                    wg1 = WG(52).Trim
                    If wg1.Length < 2 Then wg1 = ""
                End If
                sectorNaam = GetSectorNaam()
                objCheckListPeriode = New objChecklistPeriode
                objCheckListPeriode.werkGever = WGdex(rij)
                If instellingen.keuzeMenu = "28" Then
                    IndexeerLoonAangifte(sectorNaam, objCheckListPeriode, objChecklistPensioenLoon)
                Else
                    ' Only the pension checklist adds this code to the employer label.
                    objCheckListPeriode.werkGever &= " - " & wg1
                    IndexeerPensioenAangifte(sectorNaam, objCheckListPeriode, objChecklistPensioenLoon)
                End If
                objChecklistPensioenLoon.listCheckListPeriode.Add(objCheckListPeriode)
            Next rij
            Return objChecklistPensioenLoon
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetPensioenLoonGegevens"
            ErPres()
            Return objChecklistPensioenLoon
        End Try
    End Function

    Private Function GetSectorNaam() As String
        Dim vindFout As Integer, i As Integer
        Dim sectorKort As String = ""
        Dim vanRegel As Integer
        Dim rij As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            vanRegel = 50
            Do
                i = i + 1
                If WG(i * 30 + 20 + 28).Length > 6 AndAlso WG(i * 30 + 20 + 28).Substring(0, 6) = "SRCODE" Then
                    'lvp6(lvpNummer, 15) Sectorcode
                    sectorKort = AddCharToString(WG(i * 30 + 20 + 28), " ", WG(i * 30 + 20 + 28).Length + 11, StartPosition.Right, 0).Substring(7, 3)
                    Exit Do
                End If
                vanRegel = vanRegel + 30
                If vanRegel > 961 - 41 Then Exit Do
            Loop
            Fase = 20
            Do
                rij = rij + 1
                ' Val compares the two as numbers, so "007" matches "7". If no row matches, rij
                ' ends at LvpLaatste + 1, one past the last fund row.
                If Val(WG(43 + i * 30)) = Val(lvp6(rij, 1)) Then Exit Do
            Loop Until rij = LvpLaatste + 1
            If rij > LvpLaatste Then
                sectorKort &= "Geen sectorkoppling gevonden."
            Else
                'lvp(rij, 1) = Controle nummer
                vindFout = lvp6(rij, 2).IndexOf("Sectorpremie")
                ' A fund name containing "Sectorpremie" is cut just before that word. The code and
                ' the name are joined by two spaces and trimmed, so "123" and "Bouw Sectorpremie"
                ' give "123  Bouw". Without a match, "Geen sectorkoppling gevonden." is appended
                ' directly after the code.
                If vindFout <> -1 Then
                    sectorKort = (sectorKort & "  " & lvp6(rij, 2).Substring(0, vindFout)).Trim
                Else
                    sectorKort = (sectorKort & "  " & lvp6(rij, 2)).Trim
                End If
            End If
            If sectorKort.Length > 0 AndAlso sectorKort.Substring(sectorKort.Length - 1) = "-" Then
                sectorKort = sectorKort.Substring(0, sectorKort.Length - 1)
            End If
            GetSectorNaam = sectorKort
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - GetSectorNaam"
            ErPres()
            GetSectorNaam = ""
        End Try
    End Function

    ''' <summary>
    ''' Marks the periods for which pension declaration files exist for employer WgNr. It lists the
    ''' folder Pad &amp; WgNr and keeps names longer than 18 characters that end in XLH and do not
    ''' have LA at characters 16 and 17. From each name it reads year, period, sequence number and
    ''' date at fixed positions, which depend on a marker in the name. Each period found sets its
    ''' column in printPeriode to "Ja". One detail line per file goes to printGegevens, after a
    ''' title line for the employer.
    ''' </summary>
    Private Sub IndexeerPensioenAangifte(ByVal sectorNaam As String, ByRef printPeriode As objChecklistPeriode, ByRef printGegevens As objChecklistPensioenLoon)
        Dim vandaagGherindexeerd As New List(Of String)
        Dim ingeleesd(10000, 5) As String, teller As Integer = 0
        Dim tempStr As String, wg2 As Integer, fileArray() As String
        Dim Periode As Integer
        Dim posTekst As Integer, posPa As Integer, YMWinFond As Integer, posXML As Integer, posBruto As Integer, posLa As Integer, posTOA As Integer, posCorrecties As Integer
        Dim paAzl As Integer
        Dim overigTitel As objCheckListOverig, overig As objCheckListOverig
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            ' Directory.GetFiles returns full paths; the next step cuts off the folder and its
            ' backslash, so positions count from the start of the bare file name.
            fileArray = System.IO.Directory.GetFiles(Pad & WgNr)       'lijst met alle bestanden in karakteraanmvolgorde
            If WgNr = "203" Then Oude = ""                 'Breakpoint plaatsen  
            teller = 0
            For Each fileString As String In fileArray         'alle fondsen
                tempStr = fileString
                tempStr = tempStr.Substring(CInt((Pad & WgNr).Length) + 1)
                ' AndAlso checks the length first, so Substring(16, 2) is only reached for names
                ' of at least 19 characters.
                If tempStr.Length > 18 AndAlso (tempStr.Substring(tempStr.Length - 3).ToUpper = "XLH" And Not tempStr.Substring(16, 2).ToUpper = "LA") Then
                    vandaagGherindexeerd.Add(tempStr)           'array met bestandsnamen
                    ingeleesd(teller, 0) = tempStr
                    ' InStr returns a 1-based position or 0, so each marker variable is above 0
                    ' exactly when its text occurs in the name. The If chain below tests them in a
                    ' fixed order, and the first hit decides the positions.
                    posTekst = InStr(tempStr, "TKPDET")
                    posBruto = InStr(tempStr, "TKPBEV")              'CB Bakkers;Groothandel
                    posCorrecties = InStr(tempStr, "PASYNA")         'CB Fietsen
                    posXML = InStr(tempStr, "AGHK")
                    posLa = InStr(tempStr, "AZLK")
                    posPa = InStr(tempStr, "PFZWK")
                    YMWinFond = InStr(tempStr, "PGBK")
                    posTOA = 0
                    paAzl = InStr(tempStr, "AZL")
                    ' A name that starts with PA and contains AZL is read through IndexeerPaAzl
                    ' instead of by position; names containing AZLK are taken by the branch tested
                    ' before it.
                    If paAzl > 0 And tempStr.Substring(0, 2) = "PA" Then posTOA = 1
                    If posTekst > 0 Then                                            'HakWel
                        ' The four columns are year, period, sequence number and date, the same
                        ' order as the labels of the detail line built below.
                        ingeleesd(teller, 1) = tempStr.Substring(25, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(27, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(29, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(33, 6)
                    ElseIf posBruto > 0 Then                                         'CB Bakkers en CB Groothandel
                        ingeleesd(teller, 1) = tempStr.Substring(25, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(27, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(29, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(33, 6)
                    ElseIf posCorrecties > 0 Then                                   'CB Fietsen met correcties
                        ingeleesd(teller, 1) = tempStr.Substring(22, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(24, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(26, 2)
                        ingeleesd(teller, 4) = tempStr.Substring(28, 6)
                    ElseIf posXML > 0 Then                                          'Meer fondsen var XML brutoloons
                        ingeleesd(teller, 1) = tempStr.Substring(30, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(33, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(36, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(41, 8)
                        Fase = 111
                    ElseIf posLa > 0 Then                                           'XML met lossing premie
                        ingeleesd(teller, 1) = tempStr.Substring(30, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(33, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(36, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(41, 8)
                        Fase = 111
                    ElseIf posTOA > 0 Then                                            'TOA = azl; 
                        ' The period of this file comes from its XML content. IndexeerPaAzl sets
                        ' the shared AzlPnr, which is read right after the call.
                        IndexeerPaAzl(Pad & WgNr & "\" & tempStr)
                        ingeleesd(teller, 1) = ""
                        ingeleesd(teller, 2) = AzlPnr
                        ingeleesd(teller, 3) = ""
                        ingeleesd(teller, 4) = tempStr.Substring(22, 6)
                    ElseIf posPa > 0 Then                                           'Metaal Gespecialiseerde..etc.
                        ingeleesd(teller, 1) = tempStr.Substring(31, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(34, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(37, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(46, 8)
                    ElseIf YMWinFond > 0 Then
                        ingeleesd(teller, 1) = tempStr.Substring(30, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(33, 2)
                        ingeleesd(teller, 3) = tempStr.Substring(36, 4)
                        ingeleesd(teller, 4) = tempStr.Substring(41, 8)
                    ElseIf tempStr.Substring(0, 5) = "sbc.M" Then                   'MKB en Groothandel
                        ingeleesd(teller, 1) = tempStr.Substring(35, 2)
                        ingeleesd(teller, 2) = tempStr.Substring(38, 2)
                        ingeleesd(teller, 3) = "Geen"
                        ingeleesd(teller, 4) = tempStr.Substring(13, 8)
                    End If
                    ' teller counts every selected file, including one that matches none of the
                    ' markers; such a row holds only its name in column 0. A name too short for
                    ' its fixed positions throws, which ends the indexing for this employer
                    ' through ErPres.
                    teller += 1
                End If
            Next fileString
            wg2 = vandaagGherindexeerd.Count

            Fase = 20
            ' Sorting puts the file names in name order; the title line below uses characters 4 to
            ' 15 of the first sorted name.
            vandaagGherindexeerd.Sort()
            For rij = 0 To teller - 1           'vanaf laatste gelezen
                If ConvertToInt32(vandaagGherindexeerd(rij).Substring(27, 2)) + 1 < 60 Then
                End If
                Periode = ConvertToInt32(ingeleesd(rij, 2))
                ' Period values above 40 are reduced by 40, so 43 marks period 3; values that are
                ' still outside 1 to 13 mark no column.
                If Periode > 40 Then Periode -= 40
                If Periode = 1 Then
                    printPeriode.periode1 = "Ja"
                ElseIf Periode = 2 Then
                    printPeriode.periode2 = "Ja"
                ElseIf Periode = 3 Then
                    printPeriode.periode3 = "Ja"
                ElseIf Periode = 4 Then
                    printPeriode.periode4 = "Ja"
                ElseIf Periode = 5 Then
                    printPeriode.periode5 = "Ja"
                ElseIf Periode = 6 Then
                    printPeriode.periode6 = "Ja"
                ElseIf Periode = 7 Then
                    printPeriode.periode7 = "Ja"
                ElseIf Periode = 8 Then
                    printPeriode.periode8 = "Ja"
                ElseIf Periode = 9 Then
                    printPeriode.periode9 = "Ja"
                ElseIf Periode = 10 Then
                    printPeriode.periode10 = "Ja"
                ElseIf Periode = 11 Then
                    printPeriode.periode11 = "Ja"
                ElseIf Periode = 12 Then
                    printPeriode.periode12 = "Ja"
                ElseIf Periode = 13 Then
                    printPeriode.periode13 = "Ja"
                End If

                ' The title line is added once, before the first detail line, so an employer with
                ' no matching files gets no lines in the overview list.
                If rij = 0 Then
                    overigTitel = New objCheckListOverig
                    overigTitel.omschrijving = printPeriode.werkGever & " " & vandaagGherindexeerd(rij).Substring(4, 12) & " Sector " & sectorNaam
                    printGegevens.listCheckListOverig.Add(overigTitel)
                End If
                overig = New objCheckListOverig
                ' Year 21 and period 03, for example, appear as "Jaar=21.  Tijdvak=03." in the
                ' detail line.
                overig.omschrijving = "      Jaar=" & ingeleesd(rij, 1) & ".  Tijdvak=" & ingeleesd(rij, 2) & ".  Volgnummer=" & ingeleesd(rij, 3) & ".  Datum=" & ingeleesd(rij, 4) & "."
                printGegevens.listCheckListOverig.Add(overig)


            Next rij
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerPensioenAangifte"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the period of a PA AZL declaration file from its XML. The first 20 lines go into
    ''' Ber(1) to Ber(20) with quotes and leading tabs or spaces removed. ZoekInX finds the start
    ''' and end dates, and AzlPnr is set to the period number.
    ''' </summary>
    Private Sub IndexeerPaAzl(ByVal ffBnaam As String)
        Try
            Dim gevondenRegel As Integer, ffReg As Integer = 0
            Dim PaAanvangLa As String
            ErBnaam = ffBnaam
            Using invoerfl1 As New System.IO.StreamReader(ffBnaam)
                Do While invoerfl1.EndOfStream = False
                    ffReg = ffReg + 1
                    Ber(ffReg) = TabsWeg(AanhalingstekensWeg(invoerfl1.ReadLine))  ' lezen van een regel 
                    If ffReg = 20 Then Exit Do
                Loop
            End Using
            ''   '<DatAanvTv>2001-01-01</DatAanvTv>
            gevondenRegel = ZoekInX("<DatAanvTv>", 0, 20)  ' zoeken van het veld DatAanvTv
            PaAanvangLa = ""
            If gevondenRegel > 0 Then
                ' The tag content has the form yyyy-mm-dd. Characters 8-9 (day) and 5-6 (month)
                ' are joined as ddmm, and the end date is added after a dash, giving ddmm-ddmm.
                PaAanvangLa = Mid(Ber(gevondenRegel), P1, P2 - P1).Substring(8, 2) & Mid(Ber(gevondenRegel), P1, P2 - P1).Substring(5, 2)  ' tijdvak
            Else
                Oude = ""
            End If
            gevondenRegel = ZoekInX("<DatEindTv>", 0, 20)  ' zoeken van het veld DatEindTv
            If gevondenRegel > 0 Then
                PaAanvangLa = PaAanvangLa & "-" & Mid(Ber(gevondenRegel), P1, P2 - P1).Substring(8, 2) & Mid(Ber(gevondenRegel), P1, P2 - P1).Substring(5, 2) ' einde tijdvak
            Else
                Oude = ""
            End If
            ' Characters 7 and 8 of ddmm-ddmm are the end month, which becomes the period number.
            ' A period ending in month 12 is period 12 only when it starts on day 01; otherwise it
            ' counts as 13. If either tag is missing the string is too short, Substring throws,
            ' and AzlPnr keeps its previous value.
            AzlPnr = PaAanvangLa.Substring(7, 2)
            If PaAanvangLa.Substring(7, 2) = "12" Then
                If PaAanvangLa.Substring(0, 2) = "01" Then AzlPnr = "12" Else AzlPnr = "13"
            End If
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerPaAzl"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first line among Ber(Vanaf) to Ber(Tot) that contains Veld, or 0 if
    ''' none does, and on a hit sets the shared P1 and P2. For "&lt;DatAanvTv&gt;" followed by a
    ''' ten-character value, "&gt;" is at position 11, so P1 is 12; the next "&lt;" gives P2 = 22,
    ''' and Mid(line, P1, P2 - P1) returns the ten characters. On a miss P1 and P2 are left
    ''' unchanged, so callers check the return value first.
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Dim i As Integer, veldAanwezig As Integer = 0, regelOud As Integer = 0
        Try
            veldAanwezig = 0 : regelOud = 0
            For i = Vanaf To Tot
                If InStr(Ber(i), Veld) > 0 Then
                    veldAanwezig = i
                    Exit For
                End If
            Next
            If veldAanwezig <> 0 Then
                P1 = InStr(Ber(veldAanwezig), ">") + 1
                P2 = InStr(P1, Ber(veldAanwezig), "<")                                  ' positie "<" in P2  
            End If
            regelOud = veldAanwezig
            Return regelOud
        Catch ex As Exception
            ZoekInX = 0
        End Try
    End Function

    ''' <summary>
    ''' Strips leading tabs and spaces one character at a time and keeps trailing whitespace. An
    ''' empty string ends the loop at once, because Left then returns an empty string, which is
    ''' neither a tab nor a space.
    ''' </summary>
    Public Function TabsWeg(xmlInvoer As String) As String
        Try
            TabsWeg = xmlInvoer
            Do Until Left(TabsWeg, 1) <> vbTab And Left(TabsWeg, 1) <> " "      'Eerste teken = tab?
                TabsWeg = Right(TabsWeg, TabsWeg.Length - 1)
            Loop
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - Function TabsWeg"
            ErPres()
            TabsWeg = xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' Returns the text with every double quote (character code 34) removed, built up one character
    ''' at a time. For a Nothing input the Length call throws, and the catch returns the input
    ''' unchanged.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Dim werk As String, i As Integer
        Try
            Fase = 0            '
            ErBnaam = ""        '
            werk = ""
            Fase = 41
            For i = 0 To Ruw.Length - 1
                If Asc(Ruw.Chars(i)) <> 34 Then           'Geen "
                    werk &= Ruw.Chars(i)
                End If
            Next i
            AanhalingstekensWeg = werk
        Catch ex As Exception
            AanhalingstekensWeg = Ruw
        End Try
    End Function




    ''' <summary>
    ''' Marks the periods for which wage declaration files exist. It keeps names in the employer
    ''' folder that are longer than 18 characters, end in XLH and have LA at characters 16 and 17,
    ''' then sorts them. The period comes from characters 20 and 21, and its column gets "Ja".
    ''' Values of 59 and above go to the fourteenth column as "Cor" plus character 21. One detail
    ''' line per file follows a title line, with year, period, sequence and date cut from characters
    ''' 18, 20, 22 and 26.
    ''' </summary>
    Private Sub IndexeerLoonAangifte(ByVal sectorNaam As String, ByRef printPeriode As objChecklistPeriode, ByRef printGegevens As objChecklistPensioenLoon)
        Dim vandaagGherindexeerd As New List(Of String)
        Dim teller As Integer = 0
        Dim tempStr As String, wg2 As Integer, fileArray() As String
        Dim Periode As Integer, rij As Integer
        Dim Correctie As String = ""
        Dim overigTitel As objCheckListOverig, overig As objCheckListOverig

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            fileArray = System.IO.Directory.GetFiles(Pad & WgNr)       'lijst met alle bestanden in karakteraanmvolgorde
            For Each fileString As String In fileArray         'alle fondsen
                tempStr = fileString
                tempStr = tempStr.Substring(CInt((Pad & WgNr).Length) + 1)
                If tempStr.Length > 18 AndAlso (tempStr.Substring(tempStr.Length - 3).ToUpper = "XLH" And tempStr.Substring(16, 2).ToUpper = "LA") Then
                    vandaagGherindexeerd.Add(tempStr)           'array met bestandsnamen
                    teller += 1
                End If
            Next fileString
            wg2 = vandaagGherindexeerd.Count
            Fase = 20
            vandaagGherindexeerd.Sort()
            For rij = 0 To wg2 - 1           'vanaf laatste gelezen
                Fase = rij
                If vandaagGherindexeerd(rij).Length > 22 Then
                    ' ConvertToInt32(x) + 1 < 60 holds for values up to 58. So 43 becomes period 3
                    ' after subtracting 40, while 91 goes to the Else branch and puts "Cor1" in
                    ' periode14.
                    If ConvertToInt32(vandaagGherindexeerd(rij).Substring(20, 2)) + 1 < 60 Then
                        Periode = ConvertToInt32(vandaagGherindexeerd(rij).Substring(20, 2))

                        If Periode > 40 Then Periode -= 40
                        If Periode < 14 Then Correctie = "Ja"
                    Else
                        Periode = 14
                        Correctie = "Cor" & vandaagGherindexeerd(rij).Substring(21, 1)
                    End If
                End If
                If Correctie = "90" Then
                    printPeriode.periode1 = Correctie
                ElseIf Periode = 1 Then
                    printPeriode.periode1 = Correctie
                ElseIf Periode = 2 Then
                    printPeriode.periode2 = Correctie
                ElseIf Periode = 3 Then
                    printPeriode.periode3 = Correctie
                ElseIf Periode = 4 Then
                    printPeriode.periode4 = Correctie
                ElseIf Periode = 5 Then
                    printPeriode.periode5 = Correctie
                ElseIf Periode = 6 Then
                    printPeriode.periode6 = Correctie
                ElseIf Periode = 7 Then
                    printPeriode.periode7 = Correctie
                ElseIf Periode = 8 Then
                    printPeriode.periode8 = Correctie
                ElseIf Periode = 9 Then
                    printPeriode.periode9 = Correctie
                ElseIf Periode = 10 Then
                    printPeriode.periode10 = Correctie
                ElseIf Periode = 11 Then
                    printPeriode.periode11 = Correctie
                ElseIf Periode = 12 Then
                    printPeriode.periode12 = Correctie
                ElseIf Periode = 13 Then
                    printPeriode.periode13 = Correctie
                Else
                    printPeriode.periode14 = Correctie
                End If

                If rij = 0 Then
                    overigTitel = New objCheckListOverig
                    overigTitel.omschrijving = printPeriode.werkGever & " " & vandaagGherindexeerd(rij).Substring(4, 12) & " Sector " & sectorNaam
                    printGegevens.listCheckListOverig.Add(overigTitel)
                End If
                overig = New objCheckListOverig
                ' This needs names of at least 32 characters; a shorter name throws, and the list
                ' for this employer stops through ErPres.
                overig.omschrijving = "      Jaar=" & vandaagGherindexeerd(rij).Substring(18, 2) & " Tijdvak=" & vandaagGherindexeerd(rij).Substring(20, 2) & " Volgnummer=" & vandaagGherindexeerd(rij).Substring(22, 4) & " Datum=" & vandaagGherindexeerd(rij).Substring(26, 6)
                printGegevens.listCheckListOverig.Add(overig)
            Next rij
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - IndexeerLoonAangifte"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the tooltips on a form according to its Name. The print and report forms get tips on
    ''' their buttons, looked up by name in the form's top-level Controls collection; the
    ''' reorganisation and key entry forms each get one tip. Forms with other names get no tooltips.
    ''' </summary>
    Public Sub SetToolTips(frm As Form)
        Dim tooltip1 As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            Select Case frm.Name
                Case "frm_BrancheMasterFondsen", "frm_CheckBoekingen", "frm_CheckLoonAangiftes", "frm_CheckList", "frm_CheckLoonAangiftes", "frm_FondsenLijst",
                        "frm_JaarBestandPrint", "frm_SectorCodesLijst"
                    ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty
                    ' string. So an unset printerNaam, an empty one and the value "0" all give the
                    ' plain "Print" tip.
                    If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                        tooltip1.SetToolTip(frm.Controls("cmd_Print"), "Print naar " & instellingen.printerNaam)
                    Else
                        tooltip1.SetToolTip(frm.Controls("cmd_Print"), "Print")
                    End If
                    tooltip1.SetToolTip(frm.Controls("cmd_Setup"), "Printerkeuze en aantal")
                    tooltip1.SetToolTip(frm.Controls("cmd_PDF"), "Maak pdf-bestand")
                    tooltip1.SetToolTip(frm.Controls("cmd_Email"), "E-mail deze print als pdf-bijlage")
                    tooltip1.SetToolTip(frm.Controls("cmd_Terug"), "Terug")
                    tooltip1.SetToolTip(frm.Controls("cmd_Einde"), "Einde")
                Case "frm_Reorg"
                    tooltip1.SetToolTip(frm.Controls("cmd_Start"), "Start reorganiseren bestanden.")
                Case "frm_Sleutel2"
                    tooltip1.SetToolTip(frm.Controls("txt_LicentieHouder"), "Voer Demonstratie in als u de sleutel niet heeft.")
            End Select
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of Starter. It removes this module from the module list through ModuleUitLijst,
    ''' copies the four last-opened and ordering values from instellingen back into gebruiker in
    ''' multi-user mode, and then calls instellingen.WriteFile with gebruiker. The copy comes before
    ''' that call, so gebruiker already holds this session's choices when it is passed.
    ''' </summary>
    Public Sub SluitInstellingen()
        Try
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("Instellingen")
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - InstellingenAlgemeen - SluitInstellingen"
            ErPres()
        End Try
    End Sub

End Module
