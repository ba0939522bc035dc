Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    Public Sub XXMuis(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            ' Fase is moved forward while the line is built, so its value when an exception
            ' reaches the Catch shows how far the method got. 99 is set only after ExpRegel has
            ' been assigned.
            Fase = 0000
            ErBnaam = ""

            Dim x1, x2, x4 As String
            Dim x3 As String
            x3 = ""
            x3 = ""                                                                    ' Dagboekcode
            x3 = x3 & BHP(10) & ","

            ' Keeps the last four characters of ditJaar.
            x3 = x3 & Strings.Right(ditJaar.ToString, 4) & ","                         ' jaar aanvullen
            ' The period number is written without padding here, so 3 becomes "3". XXFIS2000 pads
            ' the same value to "03".
            Oude = xPerPr.ToString                                                      ' maand aanvullen!!
            x3 = x3 & Oude & ","

            x3 = x3 & "," '                                                        Grootboekrekening ??
            x3 = x3 & "," '                                                        Kostenplaats ??

            ' BHP(3) is used as a character count, so the account from grt(xT) is cut to that many
            ' characters. A shorter account is left as it is.
            x3 = x3 & Strings.Left(grt(xT), BHP(3)) & ","                              ' grootboeknummer

            x3 = x3 & "," '                                                        Loon/Salarisamount ??
            Oude = JRNlaatste.ToString
            x3 = x3 & Oude & ","                                                       ' Ref nummer

            ' The arguments go to Aa in the order xY, xT, xPerPr, which differs from this method's
            ' own parameter order. The result goes unchanged, sign included, into the debit field,
            ' and the credit field stays empty.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            x3 = x3 & Oude & ","                                                       ' bedag debet
            x3 = x3 & "," '                                                        ' bedrag credit
            x3 = x3 & ","
            x3 = x3 & ","
            x3 = x3 & BHP(11) & ","                                                    ' code btw (2de rekening)
            ' The pieces are taken by position: characters 1-2, characters 4-5 and the last four.
            ' That assumes a DD?MM?YYYY string with one separator character. If BHP(8) matches
            ' none of "0" to "7", this raw string is written as the date.
            Oude = PerList(xPerPr)                                                     ' Omscheren naar VUT record
            x1 = Strings.Left(Oude, 2)
            ' Pads a one-character day or month piece with a leading zero.
            If Len(x1) = 1 Then x1 = "0" & x1
            x2 = Mid(Oude, 4, 2)
            If Len(x2) = 1 Then x2 = "0" & x2
            x4 = Strings.Right(Oude, 4)
            ' BHP(8) chooses the date layout. For example, "3" with pieces DD, MM and YYYY gives
            ' YY, then MM, then DD with no separators. "6" and "7" put dashes between the pieces.
            If BHP(8) = "0" Then
                Oude = x1 & x2 & x4                                                ' DDMMYYY
            ElseIf BHP(8) = "1" Then
                Oude = x4 & x2 & x1                                                ' YYYYMMDD
            ElseIf BHP(8) = "2" Then
                Oude = x1 & x2 & Strings.Right(x4, 2)                              ' DDMMYY
            ElseIf BHP(8) = "3" Then
                Oude = Strings.Right(x4, 2) & x2 & x1                              ' YYMMDD
            ElseIf BHP(8) = "4" Then
                Oude = x1 & x2                                                     ' DDMM
            ElseIf BHP(8) = "5" Then
                Oude = x2 & x1                                                     ' MMDD
            ElseIf BHP(8) = "6" Then
                Oude = x1 & "-" & x2 & "-" & Strings.Right(x4, 2)                  ' DD-MM-YY
            ElseIf BHP(8) = "7" Then
                Oude = x1 & "-" & x2 & "-" & x4                                    ' DD-MM-YYYY
            End If
            x3 = x3 & Oude & ","                                                       ' datum
            ' Description rule, shared by every method here: "0" or an empty BHP(6) builds the
            ' text from the account with MaakOmschrijving, "1" gives a fixed text, and any other
            ' value of BHP(6) is itself used as the description.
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
            x3 = x3 & Oude & ","                                                       ' omschrijving
            x3 = x3 & "," '                                                        ' straat
            ' BHP(7) is read as a number. A value of 1 writes "0" as the payment code, and
            ' any other value writes xY.
            If Val(BHP(7)) = 1 Then                                                    ' betalingscode
                Oude = "0"
            Else
                Oude = xY.ToString
            End If
            x3 = x3 & Oude & ","                                                       ' betalingscode (1=m, 0=b)
            ' The last field has no trailing comma, so the line ends right after the payment
            ' method "0".
            x3 = x3 & "0" '                                                        ' betaalwijze (0=bank, 1=giro)
            ExpRegel = x3
            x3 = ""
            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXMuis"
            ErPres()
        End Try
    End Sub

    Public Sub XXMKBoek(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            Fase = 0000
            ErBnaam = ""

            Dim x3 As String
            x3 = ""
            x3 = ""
            ' On the first call the line starts with a nine-column header ended by a newline, so
            ' ExpRegel then holds two lines.
            If EersteKeer Then
                x3 = x3 & "datum;"
                x3 = x3 & "boeknr;"
                x3 = x3 & "debcred;"
                x3 = x3 & "reknr;"
                x3 = x3 & "omschrijving;"
                x3 = x3 & "btwcode;"
                x3 = x3 & "btwbedrag;"
                x3 = x3 & "brutobedrag;"
                x3 = x3 & "nettobedrag"
                x3 = x3 & Environment.NewLine
                EersteKeer = False
            End If

            Fase = 0010 'Datum boekstuk
            ' When Keuze is 0, the period's own date from PerList is used. Otherwise the single
            ' date DDtm is used for every line.
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 1)  ' velden aanvullen!
            Else
                Oude = ConvertDateToString(DDtm, 1)            ' Datum Tm datum
            End If
            x3 = x3 & Oude & ";"

            Fase = 0002 'Boekstuknummer
            ' The booking number is zero-padded to five digits and prefixed with "BN": 42 gives
            ' "BN00042". A number longer than five digits keeps only its last five.
            Oude = "00000" & JRNlaatste.ToString
            Oude = Strings.Right(Oude, 5)
            x3 = x3 & "BN" & Oude & ";"

            ' The debit-credit field is always "0", so the direction can only come from the sign
            ' inside the amount.
            x3 = x3 & "0;" ' Debet-Credit Boeking                                      0

            Fase = 0006 'reknr
            x3 = x3 & Strings.Left(grt(xT), BHP(3)) & ";"

            Fase = 0014 'Omschrijving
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
            x3 = x3 & Oude & ";"
            x3 = x3 & "0;" ' BTW-Code                                                  0
            x3 = x3 & "0;" ' BTW-Bedrag                                                0

            ' bruto/netto bedrag
            Fase = 0016
            ' The same formatted amount fills both the gross and the net column, because the VAT
            ' fields above are fixed at zero.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            x3 = x3 & Oude & ";"

            ' nettobedrag
            x3 = x3 & Oude

            ExpRegel = x3
            x3 = ""
            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXMKBoek"
            ErPres()
        End Try
    End Sub

    Public Sub XXMinipak(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            Fase = 0000
            ErBnaam = ""

            Dim x3 As String
            x3 = ""

            Fase = 0003 'Rekeningnummer grootboek
            ' The fields are tab-separated: account, debit column, credit column, then
            ' description.
            x3 = x3 & Strings.Left(grt(xT), BHP(3)) & Chr(9)

            Fase = 0016 'Bedrag voorteken

            Getal = Aa(xY, xT, xPerPr)
            ' The absolute value is formatted, while the unchanged Aa result chooses the column. A
            ' positive amount goes in the first column, and zero or a negative amount goes in the
            ' second. The unused column gets a single space.
            Getal = Math.Abs(Getal)
            Oude = Bedrag(Getal)
            If Aa(xY, xT, xPerPr) > 0 Then
                x3 = x3 & Oude & Chr(9)
                x3 = x3 & " " & Chr(9)
            Else
                x3 = x3 & " " & Chr(9)
                x3 = x3 & Oude & Chr(9)
            End If

            Fase = 0014 'Dagboektekst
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
            ' The description is the last field and gets no trailing tab.
            x3 = x3 & Oude

            ExpRegel = x3
            x3 = ""
            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXMinipak"
            ErPres()
        End Try
    End Sub

    Public Sub XXSnelStart(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            Fase = 0000
            ErBnaam = ""

            Dim x3 As String
            x3 = ""

            ' The header names eight semicolon-separated columns. The data fields below follow the
            ' same order.
            If EersteKeer Then
                x3 = x3 & "Dagboek"
                x3 = x3 & ";" ' Dagboek
                x3 = x3 & "Boekingcode"
                x3 = x3 & ";" ' Boekingcode
                x3 = x3 & "Datum"
                x3 = x3 & ";" ' Datum
                x3 = x3 & "Grootboeknummer"
                x3 = x3 & ";" ' Grootboeknummer
                x3 = x3 & "Debet"
                x3 = x3 & ";" ' Debet
                x3 = x3 & "Credit"
                x3 = x3 & ";" ' Credit
                x3 = x3 & "Omschrijving"
                x3 = x3 & ";" ' Omschrijving
                x3 = x3 & "Kostenplaatsnummer"
                x3 = x3 & Environment.NewLine
                EersteKeer = False
            End If

            x3 = x3 & BHP(10) & ";" ' Dagboek 

            Oude = JRNlaatste.ToString
            x3 = x3 & Oude & ";" ' Boekingcode

            Oude = PerList(xPerPr) ' omzetten naar VUT formaat
            ' The date is rebuilt as DD-MM-YYYY from the same positional pieces, so any separator
            ' in the PerList string is replaced by a dash.
            Oude = Strings.Left(Oude, 2) & "-" & Mid(Oude, 4, 2) & "-" & Strings.Right(Oude, 4)
            x3 = x3 & Oude & ";" ' datum

            x3 = x3 & Strings.Left(grt(xT), BHP(3)) & ";" ' grootboeknummer

            Dim bTeken As Boolean
            ' The sign is noted before taking the absolute value. Zero counts as not negative, so
            ' a zero amount lands in the debit column.
            Getal = Aa(xY, xT, xPerPr)
            If Getal < 0 Then bTeken = True
            Getal = Math.Abs(Getal)
            Getal = AfrondXDec(Getal, 2)
            Dim sBedrag As String
            sBedrag = Bedrag(Getal)
            ' Zero is formatted through Bedrag so that the unused column has the same number
            ' layout as the filled one.
            Getal = 0
            Oude = Bedrag(Getal)
            If Not bTeken Then
                x3 = x3 & sBedrag & ";"
                x3 = x3 & Oude & ";"
            Else
                x3 = x3 & Oude & ";"
                x3 = x3 & sBedrag & ";"
            End If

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
            x3 = x3 & Oude & ";"

            ' xY fills the last column, the one headed Kostenplaatsnummer.
            Oude = xY.ToString
            x3 = x3 & Oude

            ExpRegel = x3
            x3 = ""
            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXSnelStart"
            ErPres()
        End Try
    End Sub

    Public Sub XXFIS2000(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            Fase = 0000
            ErBnaam = ""

            Dim x3 As String
            Dim DebCred As String
            Dim x2 As String
            x2 = ""

            ' The line is fixed-width with no separators: year, two-digit period, date as
            ' YYYYMMDD, account, two-digit xY, ten-character amount, "EUR", 25-character
            ' description, BHP(10), then D or C.
            x3 = Strings.Right(ditJaar.ToString, 4)
            Oude = xPerPr.ToString
            ' Left-pads with zeros to at least two characters: 3 becomes "03".
            Do While Len(Oude) < 2

                Oude = "0" & Oude
            Loop
            x3 = x3 & Oude

            Oude = PerList(xPerPr) ' omzetten naar VUT formaat
            Oude = Strings.Right(Oude, 4) & Mid(Oude, 4, 2) & Strings.Left(Oude, 2)
            x3 = x3 & Oude

            ' The account is cut but not padded, so a shorter account shifts every later field to
            ' the left.
            x3 = x3 & Strings.Left(grt(xT), BHP(3))

            Oude = xY.ToString
            Do While Len(Oude) < 2
                Oude = "0" & Oude

            Loop
            x3 = x3 & Oude

            Getal = Aa(xY, xT, xPerPr) ' Bedrag
            Oude = Bedrag(Getal)
            ' A trailing minus marks a credit. For example, "12.50-" loses the minus and sets C,
            ' while an amount without one is a debit.
            If Strings.Right(Oude, 1) = "-" Then
                Oude = Strings.Left(Oude, Len(Oude) - 1)
                DebCred = "C"
            Else
                DebCred = "D"
            End If
            ' Left-pads with zeros to ten characters, so "12.50" becomes "0000012.50". A longer
            ' amount is not cut.
            Do While Len(Oude) < 10
                Oude = "0" & Oude

            Loop

            x3 = x3 & Oude

            x3 = x3 & "EUR"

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
            ' The description is cut or space-padded to exactly 25 characters.
            If Len(Oude) > 25 Then Oude = Strings.Left(Oude, 25)
            Do While Len(Oude) < 25
                Oude = Oude & " "

            Loop
            x3 = x3 & Oude

            Oude = BHP(10) ' Rekeningklasse
            x3 = x3 & Oude

            x3 = x3 & DebCred ' Debet Credit

            ExpRegel = x3
            x2 = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXFIS2000"
            ErPres()
        End Try
    End Sub

    Public Sub XXKluwer(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            Fase = 0000
            ErBnaam = ""

            Dim x3 As String
            Dim DebCred As String
            Dim x2 As String
            x2 = ""

            ' The journal code is made exactly two characters wide: "7" becomes " 7" and "ABC"
            ' becomes "BC". An empty code stays empty.
            Oude = BHP(10) ' Dagboek
            If Len(Oude) = 1 Then Oude = " " + Oude
            If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
            x3 = Oude
            Oude = PerList(xPerPr)   ' omzetten naar VUT formaat
            ' The date is written as DDMMYYYY from the positional pieces, without separators.
            Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
            x3 = x3 & Oude ' datum
            Oude = JRNlaatste.ToString ' bscode
            ' JRNlaatste is right-aligned in seven characters: 42 becomes five spaces followed by
            ' 42. Longer values keep only their last seven digits.
            Oude = "      " & Oude
            Oude = Strings.Right(Oude, 7)
            x3 = x3 & Oude

            Oude = Strings.Left(grt(xT), BHP(3))   ' rekeningnummer
            ' The account is space-padded and then cut to exactly ten characters.
            Oude = Oude & Space(10)
            Oude = Strings.Left(Oude, 10)
            x3 = x3 & Oude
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
            ' The description is fixed at 22 characters.
            If Len(Oude) > 22 Then Oude = Strings.Left(Oude, 22)
            Do While Len(Oude) < 22
                Oude = Oude & " "
            Loop
            x3 = x3 & Oude ' omschrijving
            x3 = x3 & "       "                  ' waarde eenheid
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)  ' bedrag
            If Strings.Right(Oude, 1) = "-" Then
                Oude = Strings.Left(Oude, Len(Oude) - 1)
                DebCred = "C"
            Else
                DebCred = "D"
            End If
            ' The unsigned amount is right-aligned in twelve characters and written after the D or
            ' C flag.
            Oude = Space(12) & Oude
            Oude = Strings.Right(Oude, 12)
            x3 = x3 & DebCred ' Debet credit
            x3 = x3 & Oude
            ' These are fixed fillers between the amount and the period: twelve spaces, one space,
            ' "  0", then twelve and nine spaces.
            x3 = x3 & Space(12)
            x3 = x3 & " "
            x3 = x3 & "  0"
            x3 = x3 & Space(12)
            x3 = x3 & Space(9)
            Oude = xPerPr.ToString
            ' The period is right-aligned with a space to two characters: 3 becomes " 3".
            Do While Len(Oude) < 2
                Oude = " " & Oude

            Loop
            x3 = x3 & Oude
            ExpRegel = x3
            x3 = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKluwer"
            ErPres()
        End Try
    End Sub

End Class
