Imports SelnoDor.BaseForm
Imports SelnoDor.DataClasses
Imports LogiSal.GeneralFunctions
Imports SelnoDor.CustomControls
Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one semicolon- or comma-separated line of twelve fields, in the same order as the
    ''' header names, for period xPerPr, account index xT and relation xY. It writes the result to
    ''' ExpRegel. Fase is updated before each field, so its value shows which step was reached when
    ''' the catch block runs.
    ''' </summary>
    Public Sub XXTWinfield(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Dim Kr As String
        Dim TxT As String
        Dim Scheid As String

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""
            Scheid = ";"
            ' The separator is shared by the header and the data fields, so the column count stays
            ' at twelve whichever character is used.
            If CInt(BHP(9)) = 1 Then Scheid = ","

            ' The header row ends in a newline and stays in TxT, so the first ExpRegel of a run
            ' holds two lines: the header and then the first journal line.
            If EersteKeer = True Then

                'Code;Currency;Date;Period;Number;GL-Account;ARorAP;Project;Amount;Debitcredit;Description;Invoicenumber

                TxT = TxT & "Code"
                TxT = TxT & Scheid
                TxT = TxT & "Currency"
                TxT = TxT & Scheid
                TxT = TxT & "Date"
                TxT = TxT & Scheid
                TxT = TxT & "Period"
                TxT = TxT & Scheid
                TxT = TxT & "Number"
                TxT = TxT & Scheid
                TxT = TxT & "GL-Account"
                TxT = TxT & Scheid
                TxT = TxT & "ARorAP"
                TxT = TxT & Scheid
                TxT = TxT & "Project"
                TxT = TxT & Scheid
                TxT = TxT & "Amount"
                TxT = TxT & Scheid
                TxT = TxT & "Debitcredit"
                TxT = TxT & Scheid
                TxT = TxT & "Description"
                TxT = TxT & Scheid
                TxT = TxT & "Invoicenumber"
                TxT = TxT & Environment.NewLine

                EersteKeer = False

            End If

            'Code;Currency;Date;Period;Number;GL-Account;ARorAP;Project;Amount;Debitcredit;Description;Invoicenumber

            Fase = 2  'Company Code
            Oude = "SALARIS" '; 'Code
            TxT = TxT & Oude & Scheid

            Fase = 3  'Currency
            Oude = "EUR" '; 'Code
            TxT = TxT & Oude & Scheid

            Fase = 10 'Datum
            Oude = PerList(xPerPr) 'Datum is Maandnummer
            ' This assumes PerList gives day, month and year at character positions 1–2, 4–5 and
            ' 7–10. The day-month-year text is rebuilt as year, month, day with no separators.
            Oude = Microsoft.VisualBasic.Right(Oude, 4) & Mid(Oude, 4, 2) & Microsoft.VisualBasic.Left(Oude, 2)
            TxT = TxT & Oude & Scheid

            Fase = 12  'Period
            Oude = xPerPr.ToString
            ' The period is not zero-padded. Period 3 becomes ditJaar, a slash and 3; period 12
            ' becomes ditJaar, a slash and 12.
            Oude = ditJaar.ToString & "/" & Oude
            TxT = TxT & Oude & Scheid


            Fase = 2   'Document
            Oude = JRNlaatste.ToString
            TxT = TxT & Oude & Scheid

            Fase = 6  'Rekening
            ' Only the first BHP(3) characters of the account code from grt are exported. Shorter
            ' codes pass through unchanged.
            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            TxT = TxT & Scheid

            Fase = 8  'Rel (ARorAP)
            Oude = xY.ToString
            ' When BHP(7) is 1 the relation column is left empty. Otherwise the relation number is
            ' used.
            If Val(BHP(7)) = 1 Then
                '////////////////////////////////Uniform Rel //////////////////////////////
                Oude = ""
            Else
                If CInt(BHP(15)) > 0 Then
                    ' Left-pads with zeros to BHP(15) characters. For example, with BHP(15)=6 and
                    ' xY=42 the result is 000042. Numbers longer than BHP(15) are kept whole, not
                    ' cut.
                    While Len(Oude) < CInt(BHP(15))
                        Oude = "0" & Oude
                    End While
                Else
                    Oude = xY.ToString
                End If
            End If
            TxT = TxT & Oude & Scheid

            'Vervolgens worden de volgende kolommen opgemaakt:
            '    Project                                 Project code
            '    Bedrag                                  0,00
            '    Debet/Credit                            D of C

            'Project
            Oude = ""
            TxT = TxT & Oude & Scheid

            '    Bedrag                                  0,00
            Fase = 16 'Bedrag
            ' The amount is always written unsigned. The sign moves to the debit/credit column
            ' that follows.
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = Bedrag(Getal)
            TxT = TxT & Oude & Scheid

            '    Debet/Credit                            D of C
            Getal = Aa(xY, xT, xPerPr)
            ' Zero counts as debit. Only a negative Aa value gives credit.
            If Getal < 0 Then
                Kr = "credit"
            Else
                Kr = "debit"
            End If
            TxT = TxT & Kr & Scheid

            Fase = 14 'Omschrijving
            ' With BHP(6) empty or "0" the description is built from the account by
            ' MaakOmschrijving. "1" gives a fixed text, and any other value is used literally as
            ' the description.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else
                Fase = 1031 'Til 1033
                Oude = BHP(6)
            End If
            TxT = TxT & Oude & Scheid

            'invoicenumber
            Oude = ""
            ' The invoice number is always empty and closes the line, with no trailing separator.
            TxT = TxT & Oude

            ExpRegel = TxT
            TxT = ""


            Fase = 99

        Catch ex As Exception
            ' ErModule names this method for the shared handler; ErPres is called with that value
            ' set.
            ErModule = "Journaal - FrmPrJourn - XXTwinfield"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fixed-width line with no separators, so every field is padded or cut to its exact
    ''' width. The fields are code, year, period, sequence number, date, account, blank period,
    ''' amount, description, blank code and two fixed tails.
    ''' </summary>
    Public Sub XXAdfas(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim TxT As String
        'Code
        'Jaar
        'Periode
        'Volgnummer
        'Datum
        'Boeking
        'Rekening
        'Periode 
        'Dagboek
        'Valuta
        'Omschrijving
        'Code
        'Bedrag
        'Code
        'Bedrag
        'OB
        'Hoeveelheid
        'Code
        'Reknr tegenrekening
        'Status

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""

            'Code
            Oude = BHP(10)
            ' Eventueel laatste twee getallen van code
            If Len(Oude) > 2 Then Oude = Microsoft.VisualBasic.Right(Oude, 2)
            ' Eventueel opvullen met 0
            While Len(Oude) < 2
                ' Keeps the last two characters of BHP(10) and left-pads with zeros. So "7"
                ' becomes 07 and "1234" becomes 34.
                Oude = "0" & Oude
            End While
            TxT = Oude
            'Jaar
            TxT = TxT & ditJaar.ToString
            ' Periode
            Oude = xPerPr.ToString
            ' Same two-character rule for the period: 3 becomes 03.
            If Len(Oude) > 2 Then Oude = Microsoft.VisualBasic.Right(Oude, 2)
            ' Eventueel opvullen met 0
            While Len(Oude) < 2
                Oude = "0" & Oude
            End While
            TxT = TxT & Oude
            ' Volgnummer
            Oude = JRNlaatste.ToString
            ' The sequence number is cut to its last seven digits and zero-padded. So 42 becomes
            ' 0000042.
            If Len(Oude) > 7 Then Oude = Microsoft.VisualBasic.Right(Oude, 7)
            ' Eventueel opvullen met 0
            While Len(Oude) < 7
                Oude = "0" & Oude
            End While
            TxT = TxT & Oude


            'Datum
            Oude = PerList(xPerPr) 'Datum is Maandnummer
            ' Uses the same character positions of PerList, but keeps the day-month-year order
            ' with dashes.
            Oude = Microsoft.VisualBasic.Left(Oude, 2) & "-" & Mid(Oude, 4, 2) & "-" & Microsoft.VisualBasic.Right(Oude, 4)
            TxT = TxT & Oude

            'Rekening
            Oude = "00000000000" & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            ' Eleven zeros are prefixed and the last six characters kept, then a leading 0 is
            ' added, giving seven characters. For example, account 1234 becomes 0001234. Accounts
            ' longer than six characters lose their leading part.
            Oude = Microsoft.VisualBasic.Right(Oude, 6)
            Oude = "0" & Oude
            TxT = TxT & Oude
            'Periode 
            TxT = TxT & Microsoft.VisualBasic.Space(7)
            'Dagboek
            BHP(4) = "1"  'Memoriaal
            'Bedrag
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = "00000000000" & Bedrag(Getal)
            ' The unsigned amount is zero-filled on the left to twelve characters. No sign or
            ' debit/credit marker appears in this layout.
            Oude = Microsoft.VisualBasic.Right(Oude, 12)
            TxT = TxT & Oude

            'Omschrijving
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else
                Fase = 1031 'Til 1033
                Oude = BHP(6)
            End If
            ' Pads with spaces and then cuts, so the description is always exactly 35 characters.
            Oude = Oude & Microsoft.VisualBasic.Space(35)
            Oude = Microsoft.VisualBasic.Left(Oude, 35)
            TxT = TxT & Oude

            'Code
            TxT = TxT & Microsoft.VisualBasic.Space(10)
            'Bedrag
            TxT = TxT & "001"
            'Code
            TxT = TxT & "0000100000"



            ' The line length depends only on the field widths above, not on the data, except
            ' where Bedrag or the year text is longer than expected.
            ExpRegel = TxT
            TxT = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXAdfas"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a semicolon-separated line in the order document, user, account, D or C, relation,
    ''' date, period, description and amount. The separator is fixed and ignores BHP(9).
    ''' </summary>
    Public Sub XXMinox(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim Kr As String

        Try

            Fase = 0
            ErBnaam = ""

            Dim TxT As String
            TxT = ""

            Fase = 2   'Document
            Oude = JRNlaatste.ToString
            TxT = TxT & Oude & ";"

            Fase = 4  'User
            TxT = TxT & "SelnoDor" & ";"

            Fase = 6  'Rekening
            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            TxT = TxT & ";"

            'Debet/Credit                            D of C
            Getal = Aa(xY, xT, xPerPr)
            ' Zero is written as D. The amount at the end of the line is unsigned, so this column
            ' carries the sign.
            If Getal < 0 Then
                Kr = "C"
            Else
                Kr = "D"
            End If
            TxT = TxT & Kr & ";"

            Fase = 8  'Rel
            Oude = xY.ToString
            TxT = TxT & Oude & ";"

            Fase = 10 'Datum
            Dim parDat As DateTime
            Dim RegelDat As String

            ' Keuze 0 dates the line from the period's PerList entry. Any other value uses DDtm
            ' for every line.
            If Keuze = 0 Then 'Op maand
                parDat = PerList(xPerPr)
                'Eerste van maand vullen
                RegelDat = ConvertDateToString(parDat, 2)
            Else
                'JournaalDatum van Invoer scherm 
                RegelDat = ConvertDateToString(DDtm, 2)
            End If

            Oude = RegelDat
            TxT = TxT & Oude & ";"

            Fase = 12  'Period
            Oude = xPerPr.ToString
            TxT = TxT & Oude & ";"


            Fase = 14 'Omschrijving
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))  'Volgens uniek nummer journaalregel uniek te maken
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else
                Fase = 1031 'Til 1033
                Oude = BHP(6)
            End If
            TxT = TxT & Oude & ";"


            'Bedrag                                
            Fase = 16 'Bedrag
            ' The absolute value is used because the sign is already in the D/C column.
            Getal = Aa(xY, xT, xPerPr)
            Getal = Math.Abs(Getal)
            Oude = Bedrag(Getal)
            TxT = TxT & Oude

            Fase = 18

            ExpRegel = TxT
            TxT = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXMinox"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Builds a short semicolon-separated line of date, description, account and amount. There is
    ''' no relation or debit/credit column, so the signed Aa value goes straight to Bedrag.
    ''' </summary>
    Public Sub XXKleisteen(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim TxT As String

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""

            Fase = 10 'Datum
            Dim parDat As DateTime
            Dim RegelDat As String

            If Keuze = 0 Then 'Op maand
                parDat = PerList(xPerPr)
                'Eerste van maand vullen
                RegelDat = ConvertDateToString(parDat, 1)
            Else
                'JournaalDatum van Invoer scherm 
                RegelDat = ConvertDateToString(DDtm, 1)
            End If

            Oude = RegelDat
            TxT = TxT & Oude & ";"

            Fase = 14 'Omschrijving
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))  'Volgens uniek nummer journaalregel uniek te maken
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else
                Fase = 1031 'Til 1033
                Oude = BHP(6)
            End If
            TxT = TxT & Oude & ";"

            Fase = 26 'Rekening

            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            TxT = TxT & ";"

            Fase = 16 'Bedrag

            ' Unlike the layouts that use Math.Abs, the sign is left to Bedrag's output.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)

            TxT = TxT & Oude

            ExpRegel = TxT
            TxT = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKleisteen"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Builds a comma-separated line of period, date, mutation type G, account, fixed kind text,
    ''' description, signed amount, relation, BHP(11) counter-account and a run of fixed default
    ''' fields.
    ''' </summary>
    Public Sub XXPastelPartner(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim TxT As String

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""

            'Periodenummer
            Oude = xPerPr.ToString
            ' Periods above 13 are capped at 13 before padding. So 5 becomes 05 and 14 becomes 13.
            If Val(Oude) > 13 Then Oude = "13"
            If Len(Oude) > 2 Then Oude = Microsoft.VisualBasic.Right(Oude, 2)
            'Eventueel opvullen met 0
            While Len(Oude) < 2
                Oude = "0" & Oude
            End While
            TxT = Oude & ","

            Fase = 10 'Datum
            Dim parDat As DateTime
            Dim RegelDat As String

            If Keuze = 0 Then 'Op maand
                parDat = PerList(xPerPr)
                'Eerste van maand vullen
                RegelDat = ConvertDateToString(parDat, 2)
            Else
                'JournaalDatum van Invoer scherm 
                RegelDat = ConvertDateToString(DDtm, 2)
            End If

            Oude = RegelDat
            TxT = TxT & Oude & ","

            'Type mutatie 
            TxT = TxT & "G" & ","

            'Stamcode 
            Fase = 6
            ' As in the other layouts, the account is cut to the first BHP(3) characters.
            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3)) & ","

            'Soort 
            TxT = TxT & "SelnoDor " & ","

            Fase = 14 'Omschrijving
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))  'Volgens uniek nummer journaalregel uniek te maken
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris SelnoDor"
            Else
                Fase = 1031 'Til 1033
                Oude = BHP(6)
            End If
            TxT = TxT & Oude & ","

            'Bedrag  
            Fase = 16 'Bedrag
            Getal = Aa(xY, xT, xPerPr)
            ' The amount keeps its sign. No separate debit/credit field is written.
            Oude = Bedrag(Getal)
            TxT = TxT & Oude & ","

            'Nadere omschrijving
            TxT = TxT & "0" & ","
            'Numeriek memoveld
            TxT = TxT & "0.00" & ", ,"

            'Relnr 
            Fase = 8
            Oude = xY.ToString
            TxT = TxT & Oude & ","

            'Tegenrekening
            Oude = BHP(11)

            ' BHP(11) is copied as it stands, with no padding or check. If it contains a comma the
            ' field count shifts.
            TxT = TxT & Oude & ","

            'Frequentie 
            TxT = TxT & "1" & ","

            'percbedrag 
            TxT = TxT & "0.00" & ","

            'BTW
            TxT = TxT & "0" & ","

            'Conditie
            TxT = TxT & "0" & ","

            'Extranr
            TxT = TxT & "0.00" & ","
            'Aantal verwerkingen
            TxT = TxT & "0.00"

            ExpRegel = TxT
            TxT = ""


            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXPastelPartner"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Builds a comma-separated line of BHP(10), two empty fields, year, two-digit period, date,
    ''' account, two empty fields and the signed amount.
    ''' </summary>
    Public Sub XXReeleezee(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim TxT As String

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""
            'Boekstuk
            TxT = TxT & BHP(10)
            'volgnr
            TxT = TxT & ",,,"
            'Jaar
            TxT = TxT & ditJaar.ToString
            TxT = TxT & ","
            '8) Periode mm, Stuurveld, Grootte: 2, DBF: Numeriek
            Oude = xPerPr.ToString
            ' Pads only single digits, so 3 becomes 03. Longer period numbers pass unchanged.
            If Len(Oude) = 1 Then Oude = "0" & Oude
            TxT = TxT & Oude
            TxT = TxT & ","

            '9) Datum dd-mm-jjjj of dd-mmmm-jjjj, Stuurveld, Grootte: 10, DBF: Datumveld 
            Oude = PerList(xPerPr)
            ' Keeps day, month and year in order, but drops the separators, giving eight digits.
            Oude = Microsoft.VisualBasic.Left(Oude, 2) & Mid(Oude, 4, 2) & Microsoft.VisualBasic.Right(Oude, 4)
            TxT = TxT & Oude
            TxT = TxT & ","

            '10) Grootboeknummer, Stuurveld, Grootte: 8, DBF: Numeriek
            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            ' The two empty fields after the account keep the relation and invoice columns present
            ' but blank.
            TxT = TxT & ","

            '11) Relatienummer, Stuurveld, Grootte: 10, DBF: Numeriek 
            TxT = TxT & ","

            '15) Factuurnummer, Stuurveld, Grootte: 12, DBF: Numeriek
            'Alleen vullen bij verkoop- en inkoopfacturen. Laat anders deze kolom leeg.
            TxT = TxT & ","

            '17) Verkoopwaarde, Grootte: 15. Inclusief decimaal. (K6,23) of K1.000,25. K is kolomscheider. Bijvoorbeeld: 100,12 of 1.478.27 
            Getal = Aa(xY, xT, xPerPr)
            ' The signed Aa value is exported, so negative lines rely on Bedrag's sign.
            Oude = Bedrag(Getal)
            TxT = TxT & Oude

            ExpRegel = TxT
            TxT = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXReeleezee"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Builds a semicolon-separated line of 31 columns. Column 1 is the quoted text GBAT10, and
    ''' columns 12 to 25 are empty. The amount appears twice, in columns 9 and 31.
    ''' </summary>
    Public Sub XXMamut(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim TxT As String

        Try

            Fase = 0
            ErBnaam = ""

            TxT = ""

            '1 VERKOOPDAGBK Kolomkop
            TxT = TxT & Chr(34)
            TxT = TxT & "GBAT10"
            TxT = TxT & Chr(34)
            TxT = TxT & ";"

            '2 1 Kolomvolgnummer
            TxT = TxT & "1"
            TxT = TxT & ";"

            '3 19290101 Boekingsdatum numeriek jjjjmmdd
            Fase = 10 'Datum
            Dim parDat As DateTime
            Dim RegelDat As String

            If Keuze = 0 Then 'Op maand
                parDat = PerList(xPerPr)
                'Eerste van maand vullen
                RegelDat = ConvertDateToString(parDat, 6)
            Else
                'JournaalDatum van Invoer scherm 
                RegelDat = ConvertDateToString(DDtm, 6)
            End If

            Oude = RegelDat
            TxT = TxT & Oude & ";"


            '4 9 Kolomnummer 9
            TxT = TxT & "9"
            TxT = TxT & ";"

            '5 1 Kolomnummer 1
            Oude = xPerPr.ToString
            TxT = TxT & Oude
            TxT = TxT & ";"

            '6 1029 Kolomnummer 1029
            Oude = PerList(xPerPr)
            ' The year column is taken from the last four characters of the PerList entry, not
            ' from ditJaar.
            Oude = Microsoft.VisualBasic.Right(Oude, 4)
            TxT = TxT & Oude
            TxT = TxT & ";"

            '7 06.0 Kolomnummer 60
            TxT = TxT & Microsoft.VisualBasic.Left(grt(xT), BHP(3))
            TxT = TxT & ";"


            '8 1 Kolomnummer 1
            TxT = TxT & "1" 'Mutatiencode
            TxT = TxT & ";"

            '9 101 Kolomnummer 101
            Getal = Aa(xY, xT, xPerPr)
            ' The sign is written as an explicit leading minus in front of the unsigned Bedrag
            ' text. So -114,73 becomes "-" followed by Bedrag(114,73), whatever sign handling
            ' Bedrag has.
            If Getal < 0 Then
                Oude = "-"
            Else
                Oude = ""
            End If
            Getal = Math.Abs(Getal)
            Oude = Oude & Bedrag(Getal)
            TxT = TxT & Oude
            TxT = TxT & ";"


            '10 0 Kolomnummer 0
            TxT = TxT & "0"
            TxT = TxT & ";"

            '11 0 Kolomnummer 0
            TxT = TxT & "0" 'Mutatiencode
            TxT = TxT & ";"

            '12 Kolomnummer
            TxT = TxT & ";"

            '13 Kolomnummer
            TxT = TxT & ";"

            '14 Kolomnummer
            TxT = TxT & ";"

            '15 Kolomnummer
            TxT = TxT & ";"

            '16 Kolomnummer
            TxT = TxT & ";"

            '17 Kolomnummer
            TxT = TxT & ";"

            '18 Kolomnummer
            TxT = TxT & ";"

            '19 Kolomnummer
            TxT = TxT & ";"

            '20 Kolomnummer
            TxT = TxT & ";"

            '21 Kolomnummer
            TxT = TxT & ";"

            '22 Kolomnummer
            TxT = TxT & ";"

            '23 Kolomnummer
            TxT = TxT & ";"

            '24 Kolomnummer
            TxT = TxT & ";"

            '25 Kolomnummer
            TxT = TxT & ";"


            '26 1 Kolomnummer 0
            TxT = TxT & "1"
            TxT = TxT & ";"

            '27 0 Kolomnummer 0
            TxT = TxT & "0"
            TxT = TxT & ";"

            '28 14950 Kolomnummer 14950
            Oude = xY.ToString
            ' The relation number xY is written without padding.
            TxT = TxT & Oude & ";"

            '29 0 Kolomnummer 0
            TxT = TxT & "0"
            TxT = TxT & ";"

            '30 T Kolomnummer 0
            TxT = TxT & "T"
            TxT = TxT & ";"

            '31 -114,73 Kolomnummer -114,73
            Getal = Aa(xY, xT, xPerPr)
            If Getal < 0 Then
                Oude = "-"
            Else
                Oude = ""
            End If
            Getal = Math.Abs(Getal)
            Oude = Oude & Bedrag(Getal)
            TxT = TxT & Oude

            ExpRegel = TxT
            TxT = ""

            Fase = 99

        Catch ex As Exception
            ' Every layout reports failures the same way. Only the ErModule text differs, and
            ' ExpRegel is not reset.
            ErModule = "Journaal - FrmPrJourn - XXMamut"
            ErPres()
        End Try

    End Sub


End Class
