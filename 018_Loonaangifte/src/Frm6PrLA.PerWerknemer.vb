Imports System.Math
Imports LogiSal.GeneralFunctions
Imports LogiSalDataClasses
Imports System.Linq
Imports C1.C1Report
Imports C1.C1Preview
Imports C1.C1Pdf
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports C1.C1Zip
Imports System.Security.Cryptography

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes over the Ber lines, from ModLA.TA1 to the end boundary Jh: the first
    ''' pass counts the income-relationship records to size PrintData, and the second fills one row
    ''' per record, adds amounts to the totals and checks contract fields. Row 0 of PrintData holds
    ''' the headers, the rows are then copied cell by cell into R, and R is added to CP.
    ''' </summary>
    Private Sub PrintTabelPerWerknemer(ByVal XrB As Integer, ByVal XrE As Integer)
        Try
            Dim Tel As Integer
            Dim Jh As Integer
            Dim Pos As Integer
            Dim XTel As Integer
            Dim R As C1.C1Preview.RenderTable
            Dim TA1 As Integer = ModLA.TA1
            Dim xCols As Integer
            Dim XRij As Integer
            Dim PrintData(,) As String
            Dim IndContr As String
            Dim StAantU As String
            Dim SrtIKV As String

            ErBnaam = ""
            R = New C1.C1Preview.RenderTable(CP)
            Fase = 111
            ' The table is skipped only when character 19 of WG(40) is "2" and neither FataalFout
            ' nor VermoedFout is set, so a run with errors always prints it.
            If Mid(WG(40) & "          ", 19, 1) = "2" And Not FataalFout And Not VermoedFout Then
                Return
            End If
            Z1 = ZoekInX("<CollectieveAangifte>", XrB, XrE)
            Z2 = ZoekInX("</CollectieveAangifte>", XrB, XrE)
            ' We schrijven niet de intrekkingen in de aangifte tijdvak. Die zet ik aan het einde. D.M.V. TA2
            Jh = ZoekInX("<InkomstenverhoudingIntrekking>", 1, TA2)
            ' With no withdrawal found, both passes search up to TA2. Otherwise they stop one line
            ' before the first withdrawal, so those records are never counted or printed here.
            If Jh = 0 Then
                Jh = TA2
            Else
                Jh -= 1
                IntrekkingenInAangiftetijdvak = True
            End If
            Fase = 120
            ' Counting pass: each match moves TA1 one line past itself. For example, three records
            ' before Jh give XRij = 3, and the fourth search returns 0 and ends the loop. A
            ' closing tag starts with "</" and so does not match.
            Do
                Z3 = ZoekInX("<Inkomstenverhouding", TA1, Jh)
                If Z3 > 0 Then
                    XRij += 1
                End If
                TA1 = Z3 + 1
            Loop Until Z3 <= 0
            Fase = 131

            xCols = 11
            ' Sized 0..XRij by 0..11. Row 0 is the header, and data rows 1..XRij line up with XTel
            ' in the second pass, which searches the same tag over the same range.
            ReDim PrintData(XRij, xCols)
            PrintData(0, 0) = "Werknemer"
            PrintData(0, 1) = "IngLbPh"
            PrintData(0, 2) = "PrWaoAof"
            PrintData(0, 3) = "PrWhk"
            PrintData(0, 4) = "PrAwf"
            PrintData(0, 5) = "SectPr"
            PrintData(0, 6) = "PrZvw"
            ' Column 7 (AantSV) has an empty header and gets width 0mm below, so its values are
            ' filled but not visible.
            PrintData(0, 7) = ""
            PrintData(0, 8) = "Uren"
            PrintData(0, 9) = "Verz"
            PrintData(0, 10) = "Vak"
            PrintData(0, 11) = "Lkv"

            Fase = 143
            ErBnaam = ""

            Fase = 157
            If XRij > 0 Then
                Fase = 98
                XTel = 0
                Z4 = ModLA.TA1
                ' Fill pass: each iteration takes one record bounded by Z1 (opening tag) and Z2
                ' (its closing tag), and all field searches are limited to Z1..Z2 so they cannot
                ' pick up values from the next employee.
                Do
                    Fase = 161
                    Z1 = ZoekInX("<Inkomstenverhouding", Z4, Jh)
                    Z2 = ZoekInX("</Inkomstenverhouding", Z1 + 1, Jh)
                    Fase = 163
                    If Z1 = 0 Then
                        Exit Do
                    End If
                    XTel += 1
                    Oude = ""
                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                    ' Each value is cut from Ber(Z3) between positions P1 and P2, as left by the
                    ' preceding ZoekInX call.
                    If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<SignNm>", Z1, Z2)
                    If Z3 > 0 Then
                        ' The name is padded with spaces and then cut, so it always takes exactly
                        ' 13 characters after two spaces.
                        Oude &= "  " & Strings.Left(Mid(Ber(Z3), P1, P2 - P1) & Space(13), 13)
                    End If
                    ' Only the first occurrence is removed, and the entity is dropped without a
                    ' replacement character. For example, "7  A&amp;B" has Pos 5 and length 10, so
                    ' Left(4) plus Right(1) gives "7  AB".
                    Pos = InStr(Oude, "&amp;")
                    If Pos > 1 Then Oude = Strings.Left(Oude, Pos - 1) & Strings.Right(Oude, Len(Oude) - (Pos + 4))
                    Pos = InStr(Oude, "&apos;")
                    If Pos > 1 Then Oude = Strings.Left(Oude, Pos - 1) & Strings.Right(Oude, Len(Oude) - (Pos + 5))
                    PrintData(XTel, 0) = Oude
                    Z3 = ZoekInX("<IngLbPh>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 1) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        ' Each amount goes into its own ET total only on a pass where neither
                        ' Tweedekeer nor JeBentInPrintCorr is set.
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETIngLbPh += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If

                    Z3 = ZoekInX("<PrWAOAof>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 2) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        If Not Tweedekeer And Not JeBentInPrintCorr Then
                            ETPrWaoAof += Val(Mid(Ber(Z3), P1, P2 - P1))
                        Else
                            Oude = ""
                        End If
                    End If

                    Z3 = ZoekInX("<PrGediffWhk>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 3) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrWgaWhk += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If

                    Z3 = ZoekInX("<PrAWF>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 4) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrAwf += Val(Mid(Ber(Z3), P1, P2 - P1))
                    Else
                        ' A missing PrAWF or PrWgf prints "0", whereas other missing amounts leave
                        ' the cell empty.
                        PrintData(XTel, 4) = "0"
                    End If

                    Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 5) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETPrWgf += Val(Mid(Ber(Z3), P1, P2 - P1))
                    Else
                        PrintData(XTel, 5) = "0"
                    End If

                    ' The Zvw column shows contribution plus employer levy together, while each
                    ' part keeps its own total. For example, 120.50 and 80.00 print as 200.50.
                    Getal = 0.0
                    Z3 = ZoekInX("<BijdrZvw>", Z1, Z2)
                    If Z3 > 0 Then
                        Getal = Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETBijdrZvw += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    Z3 = ZoekInX("<WghZvw>", Z1, Z2)
                    If Z3 > 0 Then
                        Getal += Val(Mid(Ber(Z3), P1, P2 - P1))
                        If Not Tweedekeer And Not JeBentInPrintCorr Then ETWghZvw += Val(Mid(Ber(Z3), P1, P2 - P1))
                    End If
                    PrintData(XTel, 6) = FormatNumber(Getal, 2, False, False, False, 0)
                    Z3 = ZoekInX("<AantSV>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 7) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                    End If

                    Z3 = ZoekInX("<AantVerlU>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 8) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                    End If

                    ' The four indicators are joined without separators in the order WAO, WW, ZW,
                    ' CdZvw. For example, N, J, N and K give "NJNK".
                    IndContr = ""
                    Z3 = ZoekInX("<IndWAO>", Z1, Z2)
                    IndContr = Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<IndWW>", Z1, Z2)
                    IndContr &= Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<IndZW>", Z1, Z2)
                    IndContr &= Mid(Ber(Z3), P1, P2 - P1)
                    Z3 = ZoekInX("<CdZvw>", Z1, Z2)
                    IndContr &= Mid(Ber(Z3), P1, P2 - P1)

                    PrintData(XTel, 9) = IndContr
                    Z3 = ZoekInX("<OpgRchtVakBsl>", Z1, Z2)
                    If Z3 > 0 Then
                        PrintData(XTel, 10) = FormatNumber(Val(Mid(Ber(Z3), P1, P2 - P1)), 2, False, False, False, 0)
                    End If
                    StAantU = ""
                    Z3 = ZoekInX("<IndAvrLkvOudrWn>", Z1, Z2)
                    ' A missing Lkv indicator adds "N", so the column keeps four positions in a
                    ' fixed order. For example, only IndAvrLkvAgWn = "J" gives "NJNN".
                    If Z3 > 0 Then StAantU &= Mid(Ber(Z3), P1, P2 - P1) Else StAantU &= "N"
                    Z3 = ZoekInX("<IndAvrLkvAgWn>", Z1, Z2)
                    If Z3 > 0 Then StAantU &= Mid(Ber(Z3), P1, P2 - P1) Else StAantU &= "N"
                    Z3 = ZoekInX("<IndAvrLkvDgBafSb>", Z1, Z2)
                    If Z3 > 0 Then StAantU &= Mid(Ber(Z3), P1, P2 - P1) Else StAantU &= "N"
                    Z3 = ZoekInX("<IndAvrLkvHpAgWn>", Z1, Z2)
                    If Z3 > 0 Then StAantU &= Mid(Ber(Z3), P1, P2 - P1) Else StAantU &= "N"
                    PrintData(XTel, 11) = StAantU

                    SrtIKV = ""
                    ' The contract check is made only when VanHist is False and the
                    ' income-relationship kind is 11, 13, 15 or 17.
                    If VanHist = False Then
                        Z3 = ZoekInX("<SrtIV>", Z1, Z2)
                        If Z3 > 0 Then
                            SrtIKV = Mid(Ber(Z3), P1, P2 - P1)
                            If SrtIKV = "11" Or SrtIKV = "13" Or SrtIKV = "15" Or SrtIKV = "17" Then
                                Z4 = ZoekInX("<Ctrctln>", Z1, Z2)
                                If Z4 <= 0 Then
                                    LTe = "L1615 Er is geen rubriek ContractLoon terwijl de code IKV gelijk is aan 11 of 13 of 15 of 17. Dit wordt binnenkort afgekeurd."
                                    VermoedFout = True
                                    ' Each missing field sets VermoedFout and counts in Pft, but
                                    ' only the first 20 messages are stored in PrFouten.
                                    Pft += 1
                                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                    Refresh()
                                End If
                                Z4 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                                If Z4 <= 0 Then
                                    LTe = "L1614 Er is geen rubriek AantalUrenContractPerWeek terwijl de code IKV gelijk is aan 11 of 13 of 15 of 17. Dit wordt binnenkort afgekeurd."
                                    VermoedFout = True
                                    Pft += 1
                                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                    Refresh()
                                End If
                            End If
                        End If
                    End If

                    ' Z4 is reused for the contract checks above, so it must be reset here, after
                    ' them, to resume the search on the line after this record's closing tag.
                    Z4 = Z2 + 1
                Loop Until Z1 = 0

                Fase = 364
                ' The table always ends its page, so whatever follows starts on a new one.
                R.BreakAfter = C1.C1Preview.BreakEnum.Page
                R.X = "20mm"
                R.Y = "prev.bottom + 2mm"
                R.Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                R.Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                R.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                ' The header row is gray unless character 17 of WG(40) is "1".
                If Mid(WG(40), 17, 1) <> "1" Then
                    R.Rows(0).Style.BackColor = Color.LightGray
                End If
                R.Width = C1.C1Preview.Unit.Auto
                R.Cols(0).Width = "40mm"
                R.Cols(1).Width = "16mm"
                R.Cols(2).Width = "16mm"
                R.Cols(3).Width = "16mm"
                R.Cols(4).Width = "16mm"
                R.Cols(5).Width = "16mm"
                R.Cols(6).Width = "16mm"
                R.Cols(7).Width = "0mm"
                R.Cols(8).Width = "11mm"
                R.Cols(9).Width = "11mm"
                R.Cols(10).Width = "11mm"
                R.Cols(11).Width = "11mm"

                R.CellStyle.Padding.All = "1mm"
                R.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
                R.Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                R.Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                ' Row 0 repeats as a header at the top of every page the table spans.
                R.RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page

                Fase = 379
                ' Jh is reused as the column counter, which is safe because the search range is no
                ' longer needed at this point.
                For Tel = 0 To XRij
                    For Jh = 0 To xCols
                        R.Cells(Tel, Jh).Text = PrintData(Tel, Jh)
                    Next
                Next

                Fase = 399

                CP.Body.Children.Add(R)

            End If

        Catch ex As Exception
            ' Any exception skips the rest of the method, so R is not added to CP if the failure
            ' happens earlier. ErModule names this routine for ErPres.
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelPerWerknemer"
            ErPres()
        End Try
    End Sub

End Class
