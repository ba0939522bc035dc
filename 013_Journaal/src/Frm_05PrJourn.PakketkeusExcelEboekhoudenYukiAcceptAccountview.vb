Imports LogiSal.Reports
Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one export line by choosing a builder from the package name in BHP(1). The match
    ''' ignores case through UCase but otherwise needs the exact text, and several labels share one
    ''' builder. When no label matches, no builder runs, so ExpRegel stays as the empty string set
    ''' above.
    ''' </summary>
    Public Sub XPakketkeus(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        If UCase(BHP(1)) <> "INFORMER ONLINE" Then
            'Niet Informer online dan de Expregel wissen zodat ingevoerde data niet telkens dezelfde waardes krijgen
            ExpRegel = ""
        End If
        Select Case UCase(BHP(1))
            Case "ACCEPT"
                XXAccept(xPerPr, xT, xY)

            Case "ACCOUNTVIEW"
                XXAccountview(xPerPr, xT, xY)

            Case "ACCEPT"
                XXAccept(xPerPr, xT, xY)

            Case "AMF2000"
                XXAMF2000(xPerPr, xT, xY)

            Case "SAP"
                XXSap(xPerPr, xT, xY)

            Case "WINADM"
                XXWinAdm(xPerPr, xT, xY)

            Case "CASH"
                XXCash(xPerPr, xT, xY)

            Case "DAVI ACCOUNT/DAVILEX ONLINE"
                XXDaviAccount(xPerPr, xT, xY)

            Case "E-BOEKHOUDEN"
                XXEboekhouden(xPerPr, xT, xY)

            Case "EXACT", "GROTEBEER", "GROTE BEER"
                XXExact(xPerPr, xT, xY)

            Case "EXACT-GLOBE"
                XXEXACTGLOBE(xPerPr, xT, xY)

            Case "EXACT-ONLINE"
                XXExactOnline(xPerPr, xT, xY)


            Case "HULST COMPUTER SYSTEMS"
                XXBriverenCS(xPerPr, xT, xY)

            Case "INFORMER"
                XXInformer(xPerPr, xT, xY)

            Case "INFORMER ONLINE"
                XXInformerOnline(xPerPr, xT, xY)

            Case "INTERCHAIN"
                XXInterchain(xPerPr, xT, xY)

            Case "MUIS"
                XXMuis(xPerPr, xT, xY)
            Case "MKBOEK"
                XXMKBoek(xPerPr, xT, xY)

            Case "MINIPAK"
                XXMinipak(xPerPr, xT, xY)

            Case "SNELSTART"
                XXSnelStart(xPerPr, xT, xY)

            Case "FIS2000"
                XXFIS2000(xPerPr, xT, xY)

            Case "KLUWER"
                XXKluwer(xPerPr, xT, xY)

            Case "KING"
                XXKing(xPerPr, xT, xY)

            Case "FIDURA"
                XXFidura(xPerPr, xT, xY)

            Case "UNIT4 MULTIVERS"
                XXUnit4Multivers(xPerPr, xT, xY)

            Case "UNIT4-2013"
                XXUnit42013(xPerPr, xT, xY)

            Case "UNIT4"
                XXUnit4(xPerPr, xT, xY)

            Case "TWINFIELD", "ASPERION"
                XXTWinfield(xPerPr, xT, xY)

            Case "ADFAS"
                XXAdfas(xPerPr, xT, xY)

            Case "EXCEL", "AFAS", "MICROSTAR"
                XXExcel(xPerPr, xT, xY)

            Case "MINOX"
                XXMinox(xPerPr, xT, xY)

            Case "KLEISTEEN"
                XXKleisteen(xPerPr, xT, xY)

            Case "PASTEL PARTNER"
                XXPastelPartner(xPerPr, xT, xY)

            Case "REELEEZEE"
                XXReeleezee(xPerPr, xT, xY)

            Case "MAMUT"
                XXMamut(xPerPr, xT, xY)

            Case "YUKI"
                XXYuki(xPerPr, xT, xY)

            Case "OS FINANCIALS"
                XXOSFinancials(xPerPr, xT, xY)

            Case "SYNTESS"
                XXSyntess(xPerPr, xT, xY)

        End Select

    End Sub

#Region "Pakketkeuzes"

    ''' <summary>
    ''' Writes eight semicolon-separated fields with no trailing separator. In order: JRNlaatste,
    ''' BHP(10), the cut account text, xY, the date, xPerPr, the description and the amount. Fase is
    ''' set before each step, so its last value shows which step was reached when an exception is
    ''' caught.
    ''' </summary>
    Public Sub XXExcel(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim WgBYJ As String = ""

            Fase = 2
            Oude = JRNlaatste.ToString
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 4
            WgBYJ = WgBYJ & BHP(10) & ";"

            Fase = 6
            ' BHP(3) must parse as a non-negative integer, or the call throws into the Catch. A
            ' longer limit than the text simply keeps it all, so a limit of 4 turns "400100" into
            ' "4001".
            WgBYJ = WgBYJ & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";"

            Fase = 8
            Oude = xY.ToString
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 10
            ' With Keuze 0 the date comes from the period table entry for xPerPr; any other value
            ' uses the single date DDtm for every line.
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 12
            Oude = xPerPr.ToString
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 14
            ' Description rule shared by all builders: "0" or empty builds it from grt(xT), "1"
            ' gives a fixed text, and any other setting is written verbatim as the description.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 16
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ' Any comma in the amount text from Bedrag becomes a dot, so a value shown as 1234,56
            ' is written as 1234.56.
            WgBYJ = WgBYJ & Oude.Replace(",", ".")

            ExpRegel = WgBYJ
            WgBYJ = ""

            Fase = 99

        Catch ex As Exception
            ' After a failure ExpRegel keeps its previous value, which after XPakketkeus is
            ' normally the empty string.
            ErModule = "Journaal - FrmPrJourn - XXExcel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same values as XXExcel in a different order, with the fixed texts "Memoriaal" and "GEEN" in
    ''' the second and seventh fields. The Fase numbers are not ascending, so they identify a step
    ''' rather than its position in the line.
    ''' </summary>
    Public Sub XXEboekhouden(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim WgBYJ As String = ""
            Fase = 10
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 4
            WgBYJ = WgBYJ & "Memoriaal" & ";"

            Fase = 6
            WgBYJ = WgBYJ & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";"

            Fase = 14
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 2
            Oude = JRNlaatste.ToString
            WgBYJ = WgBYJ & Oude & ";"

            Fase = 16
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            WgBYJ = WgBYJ & Oude.Replace(",", ".") & ";"

            ' Written between the amount and xY, and the amount keeps its own trailing semicolon.
            WgBYJ = WgBYJ & "GEEN" & ";"

            Fase = 8
            Oude = xY.ToString
            WgBYJ = WgBYJ & Oude

            ExpRegel = WgBYJ
            WgBYJ = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXEBoekhouden"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes a line number, then the quoted date, description and account text, then the amount.
    ''' Date format 1 is used here, where the other semicolon builders use format 2.
    ''' </summary>
    Public Sub XXYuki(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim WgBYJ As String = ""
            Fase = 2
            ' The counter is a form field, so numbering continues across calls rather than
            ' restarting per line.
            YukiNr = YukiNr + 1
            WgBYJ = WgBYJ & YukiNr.ToString & ";"
            Fase = 4
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 1)
            Else
                Oude = ConvertDateToString(DDtm, 1)
            End If
            WgBYJ = WgBYJ & """" & Oude & """" & ";"

            Fase = 6
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If
            WgBYJ = WgBYJ & """" & Oude & """" & ";"


            Fase = 8
            WgBYJ = WgBYJ & """" & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & """" & ";"

            Fase = 10
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            WgBYJ = WgBYJ & Oude.Replace(",", ".") & ";"

            ' When Yukikvk is empty, the line ends with the semicolon written after the amount.
            If Yukikvk <> "" Then
                WgBYJ = WgBYJ & Yukikvk

            End If

            ExpRegel = WgBYJ
            WgBYJ = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXYuki"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a multi-line record of numbered tags, one per line. Unlike the other builders it does
    ''' not clear WgBYJ at the end, but WgBYJ is local, so nothing carries over between calls.
    ''' </summary>
    Public Sub XXAccept(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Dim WgBYJ As String = ""

            Fase = 1000
            ' The header is written in front of the first line record only. Tag 02 holds the next
            ' journal number, tag 03 holds the date and tag 17 holds the period.
            If EersteKeer = True Then
                Fase = 1010
                WgBYJ = "ACC90." & WgNr & Environment.NewLine

                WgBYJ = WgBYJ & "00" & Environment.NewLine

                WgBYJ = WgBYJ & "01 " & BHP(10) & Environment.NewLine

                Oude = (JRNlaatste + 1).ToString

                ' The number is left-padded with zeros to six digits, so JRNlaatste 41 gives
                ' "000042". Longer numbers are kept whole.
                While Len(Oude) < 6
                    Oude = "0" & Oude
                End While
                WgBYJ = WgBYJ & "02 " & Oude & Environment.NewLine

                Oude = PerList(xPerPr)
                ' Takes characters 1–2, 4–5 and the last two, so "31-01-2024" becomes "310124".
                Oude = Strings.Left(Oude, 2) & Mid$(Oude, 4, 2) & Strings.Right(Oude, 2)
                WgBYJ = WgBYJ & "03 " & Oude & Environment.NewLine

                Oude = xPerPr.ToString
                WgBYJ = WgBYJ & "17 " & Oude & Environment.NewLine
                EersteKeer = False
            End If

            Fase = 1020
            WgBYJ = WgBYJ & "04 " & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & Environment.NewLine

            Fase = 1022
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If
            WgBYJ = WgBYJ & "06 " & Oude & Environment.NewLine

            Fase = 1040
            Oude = xY.ToString
            WgBYJ = WgBYJ & "07 " & Oude & Environment.NewLine

            Fase = 1041
            Getal = Aa(xY, xT, xPerPr)
            ' The sign is dropped, so amounts of -150 and 150 produce the same tag 10 value.
            Getal = Math.Abs(Getal)
            Oude = Bedrag(Getal)
            WgBYJ = WgBYJ & "10 " & Oude & Environment.NewLine

            Fase = 1045
            ' "99" closes the record without a trailing newline.
            WgBYJ = WgBYJ & "99"

            ExpRegel = WgBYJ

            Fase = 1099

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXAccept"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Builds a fixed-width line from padded columns in this order: date, 10 spaces, account
    ''' (padded to 10), JRNlaatste (padded to 10), description (exactly 40), two spaces, code (10),
    ''' "EUR" and amount (right-aligned in 21), then 58 spaces of filler.
    ''' </summary>
    Public Sub XXAccountview(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim WgBYJ As String = ""

            ' This overwrites the shared setting BHP(4) for every later reader, not just this
            ' line.
            BHP(4) = "0"

            Fase = 5
            Oude = PerList(xPerPr)
            ' Inserts slashes at the same character positions that XXAccept uses, so "31-01-2024"
            ' becomes "31/01/24".
            Oude = Strings.Left(Oude, 2) & "/" & Mid$(Oude, 4, 2) & "/" & Strings.Right(Oude, 2)
            WgBYJ = Oude

            Fase = 9
            WgBYJ = WgBYJ & Space(10)

            Fase = 11
            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ' Padding only lengthens the value. If BHP(3) allows more than 10 characters, the
            ' column grows and the later fields move to the right.
            While Len(Oude) < 10
                Oude = Oude & " "
            End While
            WgBYJ = WgBYJ & Oude

            Fase = 13
            Oude = JRNlaatste.ToString
            While Len(Oude) < 10
                Oude = Oude & " "
            End While
            WgBYJ = WgBYJ & Oude
            If BHP(6) = "0" Or BHP(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Oude = "Salaris"
            Else
                Oude = BHP(6)
            End If
            Fase = 15
            ' The description is cut or padded to exactly 40 characters, so it always fills its
            ' column.
            If Len(Oude) > 40 Then
                Oude = Strings.Left(Oude, 40)
            End If

            While Len(Oude) < 40
                Oude = Oude & " "
            End While

            WgBYJ = WgBYJ & Oude

            Fase = 17
            WgBYJ = WgBYJ & "  "

            Fase = 21
            Oude = xY.ToString
            ' Keeps at most two characters and zero-pads single digits. So 123 gives "12", 7 gives
            ' "07", and 0 gives "00", which the Val test then turns into "01".
            If Len(Oude) > 2 Then
                Oude = Strings.Left(Oude, 2)
            End If
            If Len(Oude) = 1 Then
                Oude = "0" & Oude
            End If
            If Len(Oude) = 0 Then
                Oude = "01"
            End If
            If Val(Oude) = 0 Then
                Oude = "01"
            End If

            ' A BHP(15) setting of "9" writes the 10-character field as spaces only.
            If BHP(15) = "9" Then
                Oude = ""
            End If
            While Len(Oude) < 10
                Oude = Oude & " "
            End While
            WgBYJ = WgBYJ & Oude

            Fase = 29
            Oude = "EUR"
            WgBYJ = WgBYJ & Oude

            Fase = 31
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ' The amount is right-aligned in 21 characters, with no comma-to-dot change here.
            ' Longer text is not cut.
            While Len(Oude) < 21
                Oude = " " & Oude
            End While
            WgBYJ = WgBYJ & Oude

            Fase = 33
            ' The trailing filler blocks of 5, 6, 3, 3, 20 and 21 spaces keep the line at a fixed
            ' total width.
            WgBYJ = WgBYJ & "     "  '5
            WgBYJ = WgBYJ & "      "  '6
            WgBYJ = WgBYJ & "   "  '3
            WgBYJ = WgBYJ & "   "  '3

            WgBYJ = WgBYJ & Space(20)  '20 omschrijving
            WgBYJ = WgBYJ & Space(21)  '21

            Fase = 43

            ExpRegel = WgBYJ
            WgBYJ = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXAccountview"
            ErPres()
        End Try

    End Sub

#End Region

End Class
