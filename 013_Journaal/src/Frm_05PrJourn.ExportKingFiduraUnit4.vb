Imports SelnoDor.CustomControls
Imports SelnoDor.DataClasses
Imports LogiSal.GeneralFunctions
Imports C1.Win.C1Report
Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one comma-separated line of 12 fields: quoted journal code, quoted account, unquoted
    ''' document number, quoted description, two empty fields, unsigned amount, D/C side letter,
    ''' three empty fields, and the booking date.
    ''' </summary>
    Sub XXKing(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        'Rabo ClientKing
        Try
            ' Fase records the last step reached before a failure. It ends at 99 only when the
            ' whole line was built.
            Fase = 0
            ErBnaam = ""
            Dim wDC As String
            Dim ExpTmp As String

            ExpTmp = ""
            ' HEADER
            If EersteKeer = True Then
                ' The header line ",,-1" is placed directly in front of the first booking line
                ' inside the same ExpRegel text. It is not returned separately, and only one call
                ' writes it.
                ExpTmp = ExpTmp & ",,-1" & Environment.NewLine
                EersteKeer = False
            End If

            ExactNr = ExactNr + 1

            ExpTmp = ExpTmp & Chr(34) & BHP(10) & Chr(34) & ","
            ' With BHP(7) = 0 the account gets a cost-centre suffix: the first BHP(3) characters
            ' of grt(xT), a dot, and xY padded to three digits. Example: grt(xT) = "440012",
            ' BHP(3) = "4", xY = 7 gives "0007", then the right three "007", so "4400.007". Values
            ' of xY above 999 lose their leading digits.
            If Val(BHP(7)) = 0 Then
                Oude = "000" & IntegerToString(xY)
                Oude = Strings.Right(Oude, 3)
                Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & "." & Oude
            Else
                Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            End If
            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34)

            ExpTmp = ExpTmp & ","

            ' The document number is written as plain text, unquoted and unpadded.
            Oude = JRNlaatste.ToString
            ExpTmp = ExpTmp & (Oude & ",")

            If BHP(6) = "0" Or BHP(6) = "" Then                     'als er een regelomschrijving ingevuld is
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then                                'dezelfde omschrijving royale(?) doen
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else                                                    'dan alle regels dezelfde omschrijving
                Fase = 1031
                Oude = BHP(6) 'dezelfde regelomschrijving voor de hele transactie
            End If

            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34)

            ExpTmp = ExpTmp & ","

            ExpTmp = ExpTmp & ","
            ExpTmp = ExpTmp & ","


            Getal = Aa(xY, xT, xPerPr)
            ' The sign moves into the side letter, so the amount column never holds a minus sign.
            ' Negative values are flipped and marked C; zero and positive values are marked D.
            ' Example: -250 is written as 250 with side C.
            If Getal < 0 Then
                wDC = "C"
                Getal = Getal * -1
            Else
                wDC = "D"
            End If

            Oude = Bedrag(Getal) ' kom ik uit met "," "."
            ExpTmp = ExpTmp & Oude & ","
            ExpTmp = ExpTmp & wDC & ","
            ExpTmp = ExpTmp & ","
            ExpTmp = ExpTmp & ","
            ExpTmp = ExpTmp & ","
            Fase = 10
            ' Keuze = 0 takes the date from the period entry PerList(xPerPr). Any other value uses
            ' the single date DDtm for every line.
            If Keuze = 0 Then   'PERIODIK
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else                'DATUM TM DATUM
                Oude = ConvertDateToString(DDtm, 2)
            End If

            ExpTmp = ExpTmp & Oude


            ' The line has no trailing newline.
            ExpRegel = ExpTmp
            ExpTmp = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKing"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one comma-separated line of 11 fields where every field has a fixed width. Numbers
    ''' are zero-padded on the left and cut from the left, and several fields are quoted. No header
    ''' is written and EersteKeer is not touched.
    ''' </summary>
    Sub XXFidura(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)             'code 18 voor multivers
        Try
            Fase = 0
            ErBnaam = ""
            Dim wDC As String
            Dim ExpTmp As String

            ExpTmp = ""
            '1 boekstukno integer 8 posities
            Oude = JRNlaatste.ToString
            ' The number is fit to exactly eight characters: longer numbers keep their last eight
            ' digits, shorter ones are zero-padded. Example: 123 becomes "00000123", 123456789
            ' becomes "23456789".
            If Len(Oude) > 8 Then
                Oude = Strings.Right(Oude, 8)
            End If
            Do While Len(Oude) < 8
                Oude = "0" & Oude
            Loop
            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34) & ","

            '2 datum charvorm jjjjmmdd 8 posities
            Fase = 10
            If Keuze = 0 Then   'PERIODIK
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 5)
            Else                'DATUM TM DATUM
                Oude = ConvertDateToString(DDtm, 5)
            End If
            ExpTmp = ExpTmp & Oude & ","

            '3 periode integer 4 posities
            Oude = xPerPr.ToString
            ' The period number is fit to four digits the same way, e.g. 3 becomes "0003".
            If Len(Oude) > 4 Then
                Oude = Strings.Right(Oude, 4)
            End If
            Do While Len(Oude) < 4
                Oude = "0" & Oude
            Loop
            ExpTmp = ExpTmp & Oude & ","

            '4 transactiecode char 8 posities
            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ' The account is right-aligned in eight characters with spaces, not zeros, so "4400"
            ' becomes "    4400". Over eight characters it keeps the rightmost eight.
            If Len(Oude) > 8 Then
                Oude = Strings.Right(Oude, 8)
            End If
            Do While Len(Oude) < 8        'vult met spaties op rechts gejusteerd
                Oude = " " & Oude
            Loop
            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34) & ","

            '5 regelnummer integer 8 posities
            Oude = xY.ToString
            ' The line index xY becomes a quoted eight-digit field, e.g. 7 becomes "00000007".
            If Len(Oude) > 8 Then
                Oude = Strings.Right(Oude, 8)
            End If
            Do While Len(Oude) < 8
                Oude = "0" & Oude
            Loop
            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34) & ","

            '6 omschrijving char 30 posities
            If BHP(6) = "0" Or BHP(6) = "" Then                     'als er een regelomschrijving ingevuld is
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then                                'dezelfde omschrijving royale(?) doen
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else                                                    'dan alle regels dezelfde omschrijving
                Fase = 1031
                Oude = BHP(6) 'dezelfde regelomschrijving voor de hele transactie
            End If
            ' Whichever description was chosen is left-aligned in exactly 30 characters. Longer
            ' text is cut at the end and shorter text gets trailing spaces.
            If Len(Oude) > 30 Then
                Oude = Strings.Left(Oude, 30)
            End If
            Do While Len(Oude) < 30        'vult rechts op met spaties
                Oude = Oude & " "
            Loop

            ExpTmp = ExpTmp & Chr(34) & Oude & Chr(34) & ","

            '7 debetcredit char 1 positie
            Getal = Aa(xY, xT, xPerPr)
            ' As in XXKing, Getal is made non-negative before formatting and the direction goes
            ' into the separate C/D field.
            If Getal < 0 Then
                wDC = "C"
                Getal = Getal * -1
            Else
                wDC = "D"
            End If
            ExpTmp = ExpTmp & wDC & ","

            '8 bedrag decimaal 14,2
            Oude = Bedrag(Getal) ' kom ik uit met "," "."
            ' The text from Bedrag is fit to 12 characters with leading zeros, then prefixed with
            ' "+", giving 13 characters. If Bedrag returns "1234.50" the field becomes
            ' "+000001234.50". Longer text loses its leading part.
            If Len(Oude) > 12 Then
                Oude = Strings.Right(Oude, 12)
            End If
            Do While Len(Oude) < 12
                Oude = "0" & Oude
            Loop
            Oude = "+" & Oude
            ExpTmp = ExpTmp & Oude & ","

            '9 splitheader char 2
            ExpTmp = ExpTmp & "00" & ","

            '10 inc 0 tax char 13
            ExpTmp = ExpTmp & "+000000000000" & ","

            '11 action date
            ExpTmp = ExpTmp & "00000000"

            ' The split header, tax and action date fields are constants on every line. The action
            ' date closes the line without a trailing comma.
            ExpRegel = ExpTmp
            ExpTmp = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXFidura"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one semicolon-separated line, preceded on the first call by a row of column names.
    ''' Debit and credit are separate columns, and a cost-centre column is added only when BHP(7) is
    ''' not 1.
    ''' </summary>
    Sub XXUnit4Multivers(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim ExpTmp As String

            ExpTmp = ""
            ' Overwrites the shared setting BHP(4) with "2" on every call, so later readers of
            ' BHP(4) see "2" whatever it held before.
            BHP(4) = "2" 'dit is regel 2 maken ook een regel regel 3
            ' HEADER

            If EersteKeer = True Then

                ' On the first call only, the user is asked for a transaction number, with
                ' JRNlaatste offered as the proposal.
                ExactNr = 0
                Oude = IntegerToString(JRNlaatste)
                MessBody = "Geef Transactienummer "
                MessKop = "Multivers"
                InpBoxDefault = Oude
                InpBoxAntw = InputBox(MessBody, MessKop, InpBoxDefault)
                ' An empty answer, which is also what InputBox returns on Cancel, falls back to
                ' the proposal. ExOnBkstNr then stays unchanged for every later line of the
                ' export.
                If InpBoxAntw = "" Then
                    InpBoxAntw = InpBoxDefault
                End If
                ExOnBkstNr = InpBoxAntw


                ExpTmp = ExpTmp & "boekjaar"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "periode"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "dagboek"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "transactie"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "grootboek"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "boekingsdatum"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "omschrijving"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "debet"
                ExpTmp = ExpTmp & ";"
                ExpTmp = ExpTmp & "credit"
                ' The header gets the kostenplaats column only when BHP(7) is not 1. This matches
                ' the test at the end of each data row, so the header and rows have the same
                ' column count.
                If Val(BHP(7)) = 1 Then
                    ExpTmp = ExpTmp & ""
                Else
                    ExpTmp = ExpTmp & ";"
                    ExpTmp = ExpTmp & "kostenplaats"
                End If


                ExpTmp = ExpTmp & Environment.NewLine

                EersteKeer = False
            End If


            Fase = 1
            ' Regel 1 boekjaar 4 posities
            Oude = PerList(xPerPr)
            ' The booking year is the last four characters of the PerList entry, so that entry
            ' must end in a four-digit year.
            Oude = Strings.Right(Oude, 4)
            ExpTmp = ExpTmp & (Oude & ";")

            Fase = 2
            ' Regel 2 periode 22 posities Aantal dagen
            Oude = xPerPr.ToString
            ExpTmp = ExpTmp & (Oude & ";")

            Fase = 4
            'Regel 4 dagboek char8
            ExpTmp = ExpTmp & (BHP(10) & ";")

            Fase = 6
            'Regel 6 transactie nummer char 8
            ExpTmp = ExpTmp & (ExOnBkstNr & ";")

            Fase = 6
            'grootboek
            ExpTmp = ExpTmp & Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ExpTmp = ExpTmp & ";"

            Fase = 10
            'Regel 7 bookdate dd-mm-jjjj)
            If Keuze = 0 Then   'PERIODIK
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 1)
            Else                'DATUM TM DATUM
                Oude = ConvertDateToString(DDtm, 1)
            End If
            ExpTmp = ExpTmp & (Oude & ";")


            Fase = 14
            If BHP(6) = "0" Or BHP(6) = "" Then                     'als er een regelomschrijving ingevuld is
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then                                'dezelfde omschrijving royale(?) doen
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else                                                    'dan alle regels dezelfde omschrijving
                Fase = 1031
                Oude = BHP(6)      'dezelfde regelomschrijving voor de hele transactie
            End If

            'omschrijving
            ExpTmp = ExpTmp & (Oude & ";")

            'Regel 9 belbas 12, 2 char debit 
            Getal = Aa(xY, xT, xPerPr)
            ' A non-negative amount is written followed by ";", leaving the credit column empty. A
            ' negative amount is written after ";", leaving the debit column empty. Example: +80
            ' gives "80;" and -80 gives ";80". Neither branch ends in a separator, which is why
            ' the cost centre below supplies its own leading ";".
            If Getal >= 0 Then
                Oude = Bedrag(Getal)
                ExpTmp = ExpTmp & (Oude & ";")
            Else
                ' Regel 9 belbas 12, 2 char credit 
                Getal = Math.Abs(Aa(xY, xT, xPerPr))
                Oude = Bedrag(Getal)
                ExpTmp = ExpTmp & (";" & Oude)
            End If

            Fase = 58
            ' The cost centre written is the line index xY itself.
            If Val(BHP(7)) = 1 Then
                ExpTmp = ExpTmp & ""
            Else
                'kostenpl
                Oude = xY.ToString
                ExpTmp = ExpTmp & (";" & Oude)
            End If

            ExpRegel = ExpTmp
            ExpTmp = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit4Multivers"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one semicolon-separated line of 18 fields with no header row and no prompt.
    ''' ExOnBkstNr is used as it stands, so it must already hold the transaction number. Balance,
    ''' VAT amount and currency are constants.
    ''' </summary>
    Sub XXUnit42013(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim ExpTmp As String
            ExpTmp = ""

            Fase = 1
            'Saldo
            Oude = "0"
            ExpTmp = ExpTmp & Oude & ";"

            Fase = 2
            ' BHP(8) selects the conversion passed to DatumConversie. A non-numeric setting makes
            ' Convert.ToInt32 throw, and the line is abandoned through the Catch block.
            Dim DatumOmz As Integer = Convert.ToInt32(BHP(8))
            Oude = DatumConversie(PerList(xPerPr), DatumOmz)
            ExpTmp = ExpTmp & Oude & ";"

            'Periode
            Oude = PerList(xPerPr)
            Oude = Strings.Right(Oude, 4)
            ExpTmp = ExpTmp & (Oude & ";")

            'Regel 6 transactie nummer char 8
            ExpTmp = ExpTmp & ExOnBkstNr & ";"

            ' Regel 9 belbas 12, 2 char debit 
            Getal = Aa(xY, xT, xPerPr)
            ' Both signs give the same four fields; J below is BHP(10). A non-negative amount
            ' gives "0;;J;80;" for 80. A negative amount keeps its minus sign in the amount
            ' column, so -80 gives "0;;J;-80;".
            If Getal >= 0 Then
                'Rek/Relatie
                Oude = "0"
                ExpTmp = ExpTmp & Oude & ";"
                'Rel desc
                Oude = ""
                ExpTmp = ExpTmp & Oude & ";"
                'Debet ledger
                ExpTmp = ExpTmp & BHP(10) & ";"
                'Amount debit
                Getal = Aa(xY, xT, xPerPr)
                Oude = Bedrag(Getal)
                ExpTmp = ExpTmp & Oude & ";"

            Else
                ' Regel 9 belbas 12, 2 char credit 
                Getal = Aa(xY, xT, xPerPr)
                Oude = "0"
                ExpTmp = ExpTmp & Oude & ";"
                'Credit leger
                ExpTmp = ExpTmp & "" & ";"
                'Credit ledger
                ExpTmp = ExpTmp & BHP(10) & ";"
                'Amount credit
                Oude = Bedrag(Getal)
                ExpTmp = ExpTmp & Oude & ";"
            End If

            'Debet ledger currency
            Oude = ""
            ExpTmp = ExpTmp & Oude & ";"

            'Amount debit currency
            Oude = ""
            ExpTmp = ExpTmp & Oude & ";"

            'Credit ledger currency
            Oude = ""
            ExpTmp = ExpTmp & Oude & ";"
            'kostenpl
            ExpTmp = ExpTmp & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";"

            Oude = xY.ToString
            ' The cost centre is xY when BHP(7) is 0 and empty otherwise. The column is always
            ' written, so the field count stays at 18.
            If Val(BHP(7)) <> 0 Then
                Oude = ""
            End If

            ExpTmp = ExpTmp & Oude & ";"

            Oude = xPerPr.ToString
            ExpTmp = ExpTmp & Oude & ";"

            Fase = 14
            If BHP(6) = "0" Or BHP(6) = "" Then    'als er een regelomschrijving ingevuld is
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then               'dezelfde omschrijving royale(?) doen
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else                                 'dan alle regels dezelfde omschrijving
                Fase = 1031
                Oude = BHP(6) 'dezelfde regelomschrijving voor de hele transactie
            End If

            'omschrijving
            ExpTmp = ExpTmp & Oude & ";"

            'VAT amount
            Oude = "0"
            ExpTmp = ExpTmp & Oude & ";"

            'currency
            Oude = "EUR"
            ' The currency field ends the line with no separator.
            ExpTmp = ExpTmp & Oude

            ExpRegel = ExpTmp
            ExpTmp = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit42013"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds fixed-width records, each 98 characters wide. A type-1 header comes on the first
    ''' call, a type-2 booking record on every call, and a type-6 cost-centre record when BHP(7) is
    ''' 0. Records are joined with newlines inside ExpRegel, with none after the last.
    ''' </summary>
    Sub XXUnit4(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim ExpTmp As String
            Dim ExpLijn As String = ""

            ExpTmp = ""
            ' HEADER
            If EersteKeer = True Then
                ExpTmp = ExpTmp & "1"

                ' The journal code is fit to two characters: "5" becomes "05", and longer codes
                ' keep their last two characters.
                Oude = BHP(10)
                If Len(Oude) > 2 Then
                    Oude = Strings.Right(Oude, 2)
                End If
                Do While Len(Oude) < 2
                    Oude = "0" & Oude
                Loop
                ExpTmp = ExpTmp & Oude

                ExpTmp = ExpTmp & "3"
                ExpTmp = ExpTmp & "+0000000000"
                ExpTmp = ExpTmp & "Journaal                 "

                'Periode
                Oude = PerList(xPerPr)
                ' The separators are dropped from a PerList entry shaped like aa-bb-cccc by taking
                ' characters 1-2, 4-5 and the last four, giving the eight-character aabbcccc. This
                ' assumes that shape.
                Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
                ExpTmp = ExpTmp & Oude

                'Transactiedatum
                Oude = xPerPr.ToString
                If Len(Oude) > 2 Then
                    Oude = Strings.Right(Oude, 2)
                End If
                Do While Len(Oude) < 2
                    Oude = "0" & Oude
                Loop
                ' The period number is fit to two digits, e.g. 3 becomes "03".
                ExpTmp = ExpTmp & Oude

                ' Header width is 1+2+1+11+25+8+2+8+40 = 98.
                ExpTmp = ExpTmp & "003 EUR " & Space(40)

                ExpLijn = ExpLijn & ExpTmp
                ExpLijn = ExpLijn & Environment.NewLine
                EersteKeer = False
            End If

            '                      boekstuknr ,pr     , g rek  , rel relatie, o si, omschrijving                      , l jr, laatste bst nr, ddmmyy                    'coln            nr
            '            53        50         40         30         20         10
            '  1234567890123456789012345678901234567890123456789012345678901234567890

            ExpTmp = "2"
            ' Eleven zeros are prepended and the last six characters kept, so "4400" becomes
            ' "004400". A longer account keeps only its last six characters.
            Oude = "00000000000" & Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            Oude = Strings.Right(Oude, 6)
            ExpTmp = ExpTmp & Oude

            ExpTmp = ExpTmp & Space(7)

            ExpTmp = ExpTmp & "+"
            ' The amount is the absolute value, given nine leading zeros and cut to its last ten
            ' characters. The C/D letter computed next from the sign carries the direction.
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = "000000000" & Bedrag(Getal)
            Oude = Strings.Right(Oude, 10)
            ExpTmp = ExpTmp & Oude

            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            ExpTmp = ExpTmp & Oude
            ExpTmp = ExpTmp & "00" & "+0000000000"

            'omschrijving

            If BHP(6) = "0" Or BHP(6) = "" Then    'als er een regelomschrijving ingevuld is
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then               'dezelfde omschrijving royale(?) doen
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else                                 'dan alle regels dezelfde omschrijving
                Fase = 1031
                Oude = BHP(6) 'dezelfde regelomschrijving voor de hele transactie
            End If

            ' Appending 25 spaces and cutting to 25 gives a fixed 25-character field, whatever the
            ' description length.
            Oude = Oude & Space(25)
            Oude = Strings.Left(Oude, 25)
            ExpTmp = ExpTmp & Oude

            'Periode
            Oude = PerList(xPerPr)
            Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
            ExpTmp = ExpTmp & Oude

            'LaatsteBoekstukNr
            Oude = JRNlaatste.ToString
            ' The document number keeps its last four digits, so 12345 becomes "2345".
            If Len(Oude) > 4 Then
                Oude = Strings.Right(Oude, 4)
            End If
            Do While Len(Oude) < 4
                Oude = "0" & Oude
            Loop
            ExpTmp = ExpTmp & Oude

            ' The widths so far are 1+6+7+1+10+1+2+11+25+8+4 = 76, and 22 spaces make 98, matching
            ' the header.
            ExpTmp = ExpTmp & Space(22)

            ExpLijn = ExpLijn & ExpTmp

            ' With BHP(7) = 0, a type-6 record follows after a newline. It holds xY as six digits,
            ' "00", "+" and the same ten-character amount, then 78 spaces to reach 98 characters.
            ' It carries no C/D letter of its own.
            If Val(BHP(7)) = 0 Then
                ExpLijn = ExpLijn & Environment.NewLine
                'POST 6

                ExpTmp = "6"
                Oude = "00000000000" & IntegerToString(xY)
                Oude = Strings.Right(Oude, 6)
                ExpTmp = ExpTmp & Oude

                ExpTmp = ExpTmp & "00"

                ExpTmp = ExpTmp & "+"

                Getal = Math.Abs(Aa(xY, xT, xPerPr))
                Oude = "000000000" & Bedrag(Getal)
                Oude = Strings.Right(Oude, 10)
                ExpTmp = ExpTmp & Oude


                ExpTmp = ExpTmp & Space(78)
                ExpLijn = ExpLijn & ExpTmp

            End If

            ' ExpRegel receives the header, if any, plus the booking record and the optional
            ' type-6 record.
            ExpRegel = ExpLijn
            ExpLijn = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit4"
            ErPres()
        End Try
    End Sub

End Class
