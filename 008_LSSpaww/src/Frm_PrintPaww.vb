' Everything is computed in Load: it finds the deduction slot marked SPAWW, prints the heading
' with the chosen range, and stops with a single message when no slot is found. Otherwise it reads
' the employee index and sums each employee's bookings through SomWerkNemer. It prints a row only
' when a premium is non-zero, then a total row. vak and Totaal are fields because SomWerkNemer and
' the SEPA button use them after Load; the SEPA button is enabled only for a single period with a
' positive total.
Imports C1.C1Preview
Imports LogiSal.GeneralFunctions

''' <summary>
''' PAWW-overzicht: loopt alle boekingen van alle werknemers in de keuze van Frm_KeuzePer door (perioden
''' Pvan t/m Ptm, of het tijdvak DDvan t/m DDtm) en telt per werknemer de PAWW-premie op: de looncodes
''' 200/300 + k (werknemersdeel) en 700/800 + k (werkgeversdeel) van inhoudingsvak k met code SPAWW in
''' WG(k * 30 + 22). Printen en pdf; bij één periode een SEPA-bestand van het totaal.
''' </summary>
Public Class Frm_PrintPaww
    Private report As New C1PrintDocument
    Private reportFunctions As New LogiSal.ReportFunctions
    ''' <summary>
    ''' Stays 0 when no slot carries SPAWW; SomWerkNemer builds its looncodes from it, and the SEPA
    ''' file takes the fund name from WG(vak * 30 + 20).
    ''' </summary>
    Private vak As Integer
    ''' <summary>
    ''' Sum of employee and employer premium over all printed rows, and the amount of the SEPA
    ''' transfer.
    ''' </summary>
    Private Totaal As Double

    Private Sub Frm_PrintPaww_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim items As LogiSal.ReportLayOutItems
        ' Index 0 is the grondslag, 1 the employee premium and 2 the employer premium, in the
        ' order SomWerkNemer returns them.
        Dim tot(2) As Double
        Dim rij As Integer = 0
        Try
            Fase = 0 : ErBnaam = ""
            report.DocumentInfo.Title = "LogiSal"
            report.DocumentInfo.Subject = "PAWW"
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            items = reportFunctions.GetReportDefaultItems
            reportFunctions.SetReportMargins(report, items)
            GetHeaderFooterGegevens(Kop, False)
            reportFunctions.SetHeaderFooter(report, items, Kop, Nothing)
            ' All 30 slots are checked, so if more than one holds SPAWW the highest k wins; slot 2
            ' is read from WG(82).
            For k As Integer = 1 To 30
                If WG(k * 30 + 22).Trim.ToUpper = "SPAWW" Then vak = k
            Next
            ' Keuze 0 means a period range and anything else a date range; the same test selects
            ' the bookings in SomWerkNemer.
            Oude = If(Keuze = 0, "periode " & Pvan & " t/m " & Ptm, "tijdvak " & DDvan.ToShortDateString & " t/m " & DDtm.ToShortDateString)
            items.fontBold = True
            reportFunctions.AddText(report, items, "PAWW " & WgNr & " " & Trim(WG(1)) & "   " & Oude & "   geprint: " & Klok)
            items.fontBold = False
            items.positionToPreviousControl = True
            If vak = 0 Then
                reportFunctions.AddText(report, items, "De PAWW-regeling is niet opgenomen in deze administratie.")
                cpp_PrintPreview.Document = report
                Exit Sub
            End If
            items.tableName = "Paww"
            items.tableHeaderFontBold = True
            items.tableColumnHeaders = {"Nr", "Werknemer", "Grondslag", "Premie wn", "Premie wg"}
            items.tableColumnWidths = {"15mm", "75mm", "30mm", "30mm", "30mm"}
            items.alignment = {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right}
            reportFunctions.AddTable(report, items)

            Fase = 10
            LeesEmpDex()
            For I As Integer = 1 To EmpLaatste
                ' The first four characters of an index entry are the employee number; the name
                ' starts at character 6.
                Dim som() As Double = SomWerkNemer(Strings.Left(EmpDex(I), 4))
                ' An employee with only a grondslag and no premium is left out of the table and
                ' the totals.
                If som(1) <> 0 Or som(2) <> 0 Then
                    rij += 1
                    VulRij(rij, Strings.Left(EmpDex(I), 4), Mid(EmpDex(I), 6), som)
                    For j As Integer = 0 To 2
                        tot(j) += som(j)
                    Next
                End If
            Next
            ' Data rows start at 1, so with no matching employee the total row is row 1.
            VulRij(rij + 1, "", "Totaal", tot)
            Totaal = tot(1) + tot(2)
            ' Pvan = Ptm compares the period numbers even when a date range was chosen.
            cmd_Sepa.Enabled = Pvan = Ptm And Totaal > 0
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Spaww - Frm_PrintPaww - FormLoad" : ErPres()
        End Try
    End Sub

    ''' <summary>Grondslag, werknemers- en werkgeversdeel van één werknemer over de boekingen in de keuze.</summary>
    Private Function SomWerkNemer(ByVal nummer As String) As Double()
        Dim som(2) As Double
        Dim datum As Date
        LeesSlipFile(WgNr, nummer)
        ' A slip file starting with "LEEG" has no bookings, so all three sums stay 0.
        If lsf(1, 1) = "LEEG" Then Return som
        Dim K As Integer = 0
        BoeknEind = False
        ' Bookings are read one by one with LeesBoeking into SL until a read yields "LEEG" in its
        ' first cell.
        While BoeknEind <> True
            K += 1
            LeesBoeking(K)
            If SL(1, 1) = "LEEG" Then
                BoeknEind = True
            ElseIf If(Keuze = 0, Val(SL(1, 2)) >= Pvan And Val(SL(1, 2)) <= Ptm, ConvertToDate(SL(1, 3), datum) AndAlso datum >= DDvan And datum <= DDtm) Then
                ' Booking lines start at row 20 and run until EINDESLIP. With vak 3, codes 203 and
                ' 303 add column 2 to the grondslag and column 3 to the employee premium, and
                ' codes 703 and 803 add column 3 to the employer premium.
                Dim T As Integer = 20
                Do Until SL(T, 1) = "EINDESLIP"
                    Select Case Val(SL(T, 1))
                        Case 200 + vak, 300 + vak
                            som(0) += Val(SL(T, 2))
                            som(1) += Val(SL(T, 3))
                        Case 700 + vak, 800 + vak
                            som(2) += Val(SL(T, 3))
                    End Select
                    T += 1
                Loop
            End If
        End While
        Return som
    End Function

    Private Sub VulRij(ByVal rij As Integer, ByVal nummer As String, ByVal naam As String, ByVal som() As Double)
        Dim waarden() As String = {nummer, naam, som(0).ToString("N2"), som(1).ToString("N2"), som(2).ToString("N2")}
        For k As Integer = 0 To 4
            ' The last argument is True only for the total row, whose number is empty.
            reportFunctions.FillTableCell(report, "Paww", waarden(k), rij, k, nummer = "")
        Next
    End Sub

    Private Sub Frm_PrintPaww_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            report.Print()
        Catch ex As Exception
            ErModule = "Spaww - Frm_PrintPaww - cmd_Print_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' For employer 012 this proposes "012Paww.pdf" in the folder from WG(36).
            sfd_Opslaan.FileName = WgNr & "Paww.pdf"
            sfd_Opslaan.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_Opslaan.InitialDirectory = WG(36)
            If sfd_Opslaan.ShowDialog <> DialogResult.OK Then Exit Sub
            ErBnaam = sfd_Opslaan.FileName
            report.Export(ErBnaam, True)
        Catch ex As Exception
            ErModule = "Spaww - Frm_PrintPaww - cmd_PDF_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Eén SEPA-overboeking (pain.001.001.03, zoals 010) van het totaal van de periode, van de rekening
    ''' van de werkgever (WG(11): IBAN in 34 tekens, dan de BIC) naar de opgegeven rekening van het fonds.
    ''' </summary>
    Private Sub cmd_Sepa_Click(sender As Object, e As EventArgs) Handles cmd_Sepa.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' WG(11) holds the IBAN in its first 34 characters and the BIC from character 35,
            ' which the XML reads further on.
            Dim ibanWg As String = Strings.Left(WG(11), 34).Trim
            If CheckIban(ibanWg, True) = False Then
                MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Spaces are removed and letters raised before the check; Cancel gives an empty
            ' string, and both that and an invalid IBAN end without a file.
            Dim ibanFonds As String = InputBox("IBAN van het PAWW-fonds:", "Sepa").Replace(" ", "").ToUpper
            If ibanFonds = "" OrElse CheckIban(ibanFonds, True) = False Then Exit Sub
            sfd_Opslaan.FileName = "SEPA" & WgNr & "paww" & Pvan & ".XML"
            sfd_Opslaan.Filter = "XML bestanden (*.XML)|*.XML"
            sfd_Opslaan.InitialDirectory = WG(36)
            If sfd_Opslaan.ShowDialog <> DialogResult.OK Then Exit Sub
            ErBnaam = sfd_Opslaan.FileName
            Fase = 10
            ' Invariant culture keeps the point as decimal separator: a total of 1234.5 becomes
            ' "1234.50" whatever the Windows settings.
            Dim bedrag As String = Totaal.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
            ' WG(48) is used as the name when it is filled and not "0"; otherwise the employer
            ' name in WG(1) is used.
            Dim naam As String = If(WG(48).Trim <> "" And WG(48) <> "0", WG(48).Trim, WG(1).Trim)
            ' The timestamp is to the second, and the same value serves as MsgId, PmtInfId and
            ' EndToEndId.
            Dim id As String = "PAWW" & WgNr & "-" & Now.ToString("yyyyMMddHHmmss")
            ' There is one transaction, so both NbOfTxs are 1 and both CtrlSum equal the single
            ' amount; the execution date is today and the creditor name comes from WG(vak * 30 +
            ' 20).
            Dim sepa = <?xml version="1.0" encoding="UTF-8"?>
                       <Document xmlns="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03">
                           <CstmrCdtTrfInitn>
                               <GrpHdr>
                                   <MsgId><%= id %></MsgId>
                                   <CreDtTm><%= Now.ToString("yyyy-MM-ddTHH:mm:ss") %></CreDtTm>
                                   <NbOfTxs>1</NbOfTxs>
                                   <CtrlSum><%= bedrag %></CtrlSum>
                                   <InitgPty><Nm><%= naam %></Nm></InitgPty>
                               </GrpHdr>
                               <PmtInf>
                                   <PmtInfId><%= id %></PmtInfId>
                                   <PmtMtd>TRF</PmtMtd>
                                   <NbOfTxs>1</NbOfTxs>
                                   <CtrlSum><%= bedrag %></CtrlSum>
                                   <PmtTpInf><SvcLvl><Cd>SEPA</Cd></SvcLvl></PmtTpInf>
                                   <ReqdExctnDt><%= Today.ToString("yyyy-MM-dd") %></ReqdExctnDt>
                                   <Dbtr><Nm><%= naam %></Nm></Dbtr>
                                   <DbtrAcct><Id><IBAN><%= ibanWg %></IBAN></Id></DbtrAcct>
                                   <DbtrAgt><FinInstnId><BIC><%= Mid(WG(11), 35).Trim %></BIC></FinInstnId></DbtrAgt>
                                   <ChrgBr>SLEV</ChrgBr>
                                   <CdtTrfTxInf>
                                       <PmtId><EndToEndId><%= id %></EndToEndId></PmtId>
                                       <Amt><InstdAmt Ccy="EUR"><%= bedrag %></InstdAmt></Amt>
                                       <Cdtr><Nm><%= WG(vak * 30 + 20).Trim %></Nm></Cdtr>
                                       <CdtrAcct><Id><IBAN><%= ibanFonds %></IBAN></Id></CdtrAcct>
                                       <RmtInf><Ustrd><%= "PAWW " & WgNr & " periode " & Pvan %></Ustrd></RmtInf>
                                   </CdtTrfTxInf>
                               </PmtInf>
                           </CstmrCdtTrfInitn>
                       </Document>
            sepa.Save(ErBnaam)
            MessageBox.Show("Het Sepa bestand is gemaakt. " & ErBnaam, "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Spaww - Frm_PrintPaww - cmd_Sepa_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Me.Close()
    End Sub
End Class
