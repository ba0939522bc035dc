Imports LogiSalClasses
Imports LogiSalDataClasses
Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits Form

    ''' <summary>
    ''' Builds the XML for one booking line. On the first call of a run it also asks for the entry
    ''' number and writes the header elements, which stay open; only the GLTransactionLine is closed
    ''' here. xPerPr selects the PerList entry and is the period number, xt selects the account in
    ''' grt, and xY is written as the cost-centre code and passed to Aa.
    ''' </summary>
    Sub XXExactOnline(ByVal xPerPr As Integer, ByVal xt As Integer, ByVal xY As Integer)

        Dim hlp As String
        Dim h As String

        Try
            ' Fase is overwritten at each step, so when an exception reaches the handler it holds
            ' the last step reached. The numbers only mark position and need not ascend.
            Fase = 0
            erBnaam = ""
            hlp = ""
            Dim c() As String

            If EersteKeer = True Then

                ExactNr = 0
                ' The suggested entry number is the text of JRNlaatste padded with zeros, cut to
                ' its last five characters and prefixed with "99": a text of "123" gives "00123"
                ' and then "9900123".
                Oude = Trim(IntegerToString(JRNlaatste))
                Oude = "00000" + Oude
                Oude = Microsoft.VisualBasic.Right(Oude, 5)
                Oude = "99" + Oude
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Online"
                InpBoxDefault = Oude
                InpBoxAntw = InputBox(MessBody, MessKop, InpBoxDefault)

                If InpBoxAntw = "" Then
                    InpBoxAntw = InpBoxDefault
                End If

                ' With no answer left, Frm_05KeuzePer and Frm_05WgKies are closed and End stops
                ' the whole application at once, without reaching the handler below.
                If InpBoxAntw = "" Then
                    Frm_05KeuzePer.Close()
                    Frm_05WgKies.Close()
                    End
                End If

                ExOnBkstNr = InpBoxAntw

                Fase = 8

                h = "<?xml version="
                h += ChrW(34)
                h += "1.0"
                h += ChrW(34)
                h += " encoding="
                h += ChrW(34)
                h += "utf-8"
                h += ChrW(34)
                h += "?>"
                hlp += h + Environment.NewLine

                Fase = 10

                h = "<eExact xmlns:xsi="
                h += ChrW(34)
                h += "http://www.w3.org/2001/XMLSchema-instance"
                h += ChrW(34)
                hlp += h + Environment.NewLine

                Fase = 13

                h = "xsi:noNamespaceSchemaLocation="
                h += ChrW(34)
                h += "eExact-XML.xsd"
                h += ChrW(34)
                h += ">"
                hlp += h + Environment.NewLine

                Fase = 15

                h = Chr(9)
                h += "<GLTransactions>"
                hlp += h + Environment.NewLine

                Fase = 17

                h = Chr(9) + Chr(9)
                h += "<GLTransaction entry="
                h += ChrW(34)
                h += ExOnBkstNr
                h += ChrW(34)
                h += ">"
                hlp += h + Environment.NewLine

                Fase = 19

                ' BHP(10) supplies the transaction type number; the tab-separated formats write
                ' the same setting as a field.
                Oude = BHP(10)
                h = Chr(9) + Chr(9) + Chr(9)
                h += "<TransactionType number="
                h += ChrW(34)
                h += Oude
                h += ChrW(34)
                h += ">"
                hlp += h + Environment.NewLine

                Fase = 21

                h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
                h += "<Description>Other</Description>"
                hlp += h + Environment.NewLine

                Fase = 23

                h = Chr(9) + Chr(9) + Chr(9)
                h += "</TransactionType>"
                hlp += h + Environment.NewLine

                ' The Journal element is written only when BHP(13) reads as the number 1. Val
                ' turns a non-numeric setting into 0, so the block is then skipped.
                If Val(BHP(13)) = 1 Then
                    h = Chr(9) + Chr(9) + Chr(9)
                    h += "<Journal code="
                    h += ChrW(34)
                    h += "510"
                    h += ChrW(34)
                    h += " type="
                    h += ChrW(34)
                    h += "90"
                    h += ChrW(34)
                    h += ">"
                    hlp += h + Environment.NewLine

                    Fase = 27

                    h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    h += "<Description>Loonjournaalposten</Description>"
                    hlp += h + Environment.NewLine

                    Fase = 29

                    h = Chr(9) + Chr(9) + Chr(9)
                    h += "</Journal>"
                    hlp += h + Environment.NewLine

                End If

                Fase = 31

                ' PerList entries are read as day in characters 1-2, month in 4-5 and year in the
                ' last four, so "dd-mm-yyyy" becomes "yyyy-mm-dd". The same conversion is repeated
                ' for each line's Date.
                Oude = PerList(xPerPr)
                ReDim c(4)
                c(0) = Microsoft.VisualBasic.Right(Oude, 4)
                c(1) = "-"
                c(2) = Mid(Oude, 4, 2)
                c(3) = "-"
                c(4) = Microsoft.VisualBasic.Left(Oude, 2)
                Oude = String.Concat(c)
                h = Chr(9) + Chr(9) + Chr(9)
                h += "<Date>"
                h += Oude
                h += "</Date>"
                hlp += h + Environment.NewLine

                ' Cleared only after the whole header is built, so an exception before this point
                ' leaves the flag set and the next call prompts and writes the header again.
                EersteKeer = False

            End If

            Fase = 33

            ExactNr = ExactNr + 1

            h = Chr(9) + Chr(9) + Chr(9)
            h += "<GLTransactionLine type="
            h += ChrW(34)
            h += "90"
            h += ChrW(34)
            h += " linetype="
            h += ChrW(34)
            h += "0"
            h += ChrW(34)
            h += " line="
            h += ChrW(34)
            h += (IntegerToString(ExactNr))
            h += ChrW(34)
            h += ">"
            hlp += h + Environment.NewLine

            Fase = 35

            Oude = PerList(xPerPr)
            ReDim c(4)
            c(0) = Microsoft.VisualBasic.Right(Oude, 4)
            c(1) = "-"
            c(2) = Mid(Oude, 4, 2)
            c(3) = "-"
            c(4) = Microsoft.VisualBasic.Left(Oude, 2)
            Oude = String.Concat(c)
            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Date>"
            h += Oude
            h += "</Date>"
            hlp += h + Environment.NewLine

            Fase = 37

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<VATType>S</VATType>"
            hlp += h + Environment.NewLine

            Fase = 39

            Oude = Microsoft.VisualBasic.Right(PerList(xPerPr), 4)

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<FinYear number="
            h += ChrW(34)
            h += Oude
            h += ChrW(34)
            h += " />"
            hlp += h + Environment.NewLine

            Fase = 40

            ' FinPeriod is the index xPerPr itself, so the position in PerList must equal the
            ' period number.
            Oude = Trim(IntegerToString(xPerPr))

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<FinPeriod number="
            h += ChrW(34)
            h += Oude
            h += ChrW(34)
            h += " />"
            hlp += h + Environment.NewLine

            Fase = 43

            ' The account code from grt(xt) is cut to BHP(3) characters. Left returns the whole
            ' code when it is shorter, and a non-numeric BHP(3) makes Convert.ToInt32 throw into
            ' the handler.
            Oude = Microsoft.VisualBasic.Left(grt(xt), Convert.ToInt32(BHP(3)))

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<GLAccount code="
            h += ChrW(34)
            h += Oude
            h += ChrW(34)

            h += " type="
            h += ChrW(34)

            ' Accounts with xt below 50 get type 125 and all others type 27, e.g. xt 49 gives 125
            ' and xt 50 gives 27.
            If xt < 50 Then
                h += "125"
            Else
                h += "27"
            End If

            h += ChrW(34)
            h += ">"
            hlp += h + Environment.NewLine

            Fase = 45

            Fase = 47

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "</GLAccount>"
            hlp += h + Environment.NewLine

            Fase = 49

            ' Description choice shared by all five builders: "0" or an empty BHP(6) derives the
            ' text from the account via MaakOmschrijving, "1" gives the fixed text, and any other
            ' value is used as the description itself.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xt))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Description>"
            h += System.Security.SecurityElement.Escape(Oude)
            h += "</Description>"
            hlp += h + Environment.NewLine

            Fase = 50

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Costcenter code= " + Chr(34) + xY.ToString + Chr(34) + " />"
            hlp += h + Environment.NewLine

            Fase = 51

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Amount>"
            hlp += h + Environment.NewLine

            Fase = 53

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Currency code="
            h += ChrW(34)
            h += "EUR"
            h += ChrW(34)
            h += " />"
            hlp += h + Environment.NewLine

            Fase = 55

            BHP(4) = "0"
            BHP(5) = "0"

            ' The signed amount from Aa is formatted by Bedrag and written as is, so negative
            ' amounts keep their sign here, unlike the fixed-width format, which splits sign and
            ' value.
            Getal = Aa(xY, xt, xPerPr)
            Oude = Bedrag(Getal)

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "<Value>"
            h += Oude
            h += "</Value>"
            hlp += h + Environment.NewLine

            Fase = 57

            h = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            h += "</Amount>"
            hlp += h + Environment.NewLine

            Fase = 59

            Fase = 61

            h = Chr(9) + Chr(9) + Chr(9)
            h += "</GLTransactionLine>"
            hlp += h

            Fase = 63

            ' On the first call ExpRegel holds the header plus the first line; later calls hold a
            ' single line with no trailing line break.
            ExpRegel = hlp

            hlp = ""

            Fase = 99

        Catch ex As Exception
            ' The exception is not rethrown: after ErPres the method returns normally, and
            ' ExpRegel keeps the previous call's text when the failure came before it was
            ' assigned.
            erModule = "Journaal - FrmPrJourn - XXExactOnline"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one comma-separated record: year, period number, date as yyyymmdd, account,
    ''' cost-centre code, a constant 0, amount, currency and description.
    ''' </summary>
    Sub XXBriverenCS(ByVal xPerPr As Integer, ByVal xt As Integer, ByVal xY As Integer)

        Dim hlp As String

        Try
            Fase = 0
            erBnaam = ""
            hlp = ""
            Fase = 0

            ' The year field comes from ditJaar, not from the period entry.
            hlp += Microsoft.VisualBasic.Right(ditJaar.ToString, 4)
            hlp += ChrW(44)

            Oude = xPerPr.ToString
            hlp += Oude
            hlp += ChrW(44)

            Oude = PerList(xPerPr)

            ' Same reading of the period entry as the XML date but without separators, so
            ' "dd-mm-yyyy" becomes "yyyymmdd".
            Oude = Microsoft.VisualBasic.Right(Oude, 4) + Mid(Oude, 4, 2) + Microsoft.VisualBasic.Left(Oude, 2)

            hlp += Oude
            hlp += ChrW(44)

            hlp += Microsoft.VisualBasic.Left(grt(xt), Convert.ToInt32(BHP(3)))
            hlp += ChrW(44)

            Oude = xY.ToString
            hlp += Oude
            hlp += ChrW(44)

            hlp += "0"
            hlp += ChrW(44)

            Getal = Aa(xY, xt, xPerPr)
            Oude = Bedrag(Getal)
            hlp += Oude
            hlp += ChrW(44)

            Oude = "EUR"
            hlp += Oude
            hlp += ChrW(44)

            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xt))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            ' The description is the last field and has no comma after it. It is cut to at most 20
            ' characters, and shorter text is not padded.
            If Len(Oude) > 20 Then
                Oude = Microsoft.VisualBasic.Left(Oude, 20)
            End If

            hlp = hlp + Oude

            ExpRegel = hlp

            hlp = ""

            Fase = 99

        Catch ex As Exception
            erModule = "Journaal - FrmPrJourn - XXBriverenCS"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one tab-separated line: journal number, fixed text, date, BHP(10), a constant 0,
    ''' account, description and amount. Unlike XXInformerOnline, it repeats every field on every
    ''' line.
    ''' </summary>
    Sub XXInformer(ByVal xPerPr As Integer, ByVal xt As Integer, ByVal xY As Integer)

        Dim hlp As String

        Try

            Fase = 0
            erBnaam = ""
            hlp = ""

            Fase = 2

            Oude = JRNlaatste.ToString
            hlp = hlp + Oude
            hlp = hlp + vbTab

            Fase = 15

            Oude = "Salaris LogiSal"
            hlp = hlp + Oude
            hlp = hlp + vbTab

            Fase = 10
            ' Keuze 0 takes the date from the period entry through CDate, which parses with the
            ' current culture; any other value uses DDtm. Both pass format code 6 to
            ' ConvertDateToString.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 6)
            Else
                Oude = ConvertDateToString(DDtm, 6)
            End If
            hlp = hlp + Oude + vbTab

            Fase = 4
            hlp = hlp + BHP(10) + vbTab

            Fase = 5
            hlp = hlp + "0" + vbTab

            Fase = 6
            hlp = hlp + Microsoft.VisualBasic.Left(grt(xt), Convert.ToInt32(BHP(3)))
            hlp = hlp + vbTab

            Fase = 14

            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xt))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            hlp = hlp + Oude
            hlp = hlp + vbTab

            Fase = 16

            Getal = Aa(xY, xt, xPerPr)
            Oude = Bedrag(Getal)
            hlp = hlp + Oude

            ExpRegel = hlp

            hlp = ""

            Fase = 99

        Catch ex As Exception
            erModule = "Journaal - FrmPrJourn - XXInformer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends to ExpRegel instead of replacing it. The first call of a run adds journal number,
    ''' description, date and BHP(10), then clears EersteKeer. Every call adds account, an empty
    ''' field and amount, each followed by a tab.
    ''' </summary>
    Sub XXInformerOnline(ByVal xPerPr As Integer, ByVal xt As Integer, ByVal xY As Integer)

        Dim hlp As String
        Dim Omschrijving As String

        Try

            Fase = 0
            erBnaam = ""
            hlp = ""
            Omschrijving = ""

            If EersteKeer = True Then

                Fase = 2

                Oude = JRNlaatste.ToString
                hlp = hlp + Oude
                hlp = hlp + vbTab

                Fase = 14

                ' The description is chosen only on the first call, so with BHP(6) "0" or empty it
                ' is derived from the first line's account alone.
                If BHP(6) = "0" Or BHP(6) = "" Then
                    Fase = 1025
                    Oude = MaakOmschrijving(grt(xt))
                ElseIf BHP(6) = "1" Then
                    Fase = 1030
                    Oude = "Salaris LogiSal"
                Else
                    Fase = 1031
                    Oude = BHP(6)
                End If

                Omschrijving = Oude
                hlp = hlp + Omschrijving
                hlp = hlp + vbTab

                Fase = 10
                If Keuze = 0 Then
                    Oude = ConvertDateToString(CDate(PerList(xPerPr)), 6)
                Else
                    Oude = ConvertDateToString(DDtm, 6)
                End If
                hlp = hlp + Oude + vbTab

                Fase = 4
                hlp = hlp + BHP(10) + vbTab

                EersteKeer = False

            Else
                hlp = ""
            End If

            Fase = 6
            hlp = hlp + Microsoft.VisualBasic.Left(grt(xt), Convert.ToInt32(BHP(3)))
            hlp = hlp + vbTab

            Fase = 15

            hlp = hlp + vbTab

            Fase = 16
            Getal = Aa(xY, xt, xPerPr)
            Oude = Bedrag(Getal)
            hlp = hlp + Oude + vbTab

            ' No line break is added, so successive calls run on in one string of tab-separated
            ' fields.
            ExpRegel = ExpRegel + hlp

            hlp = ""

            Fase = 99

        Catch ex As Exception
            erModule = "Journaal - FrmPrJourn - XXInformerOnline"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one fixed-width record of 129 characters when the period entry is in dd-mm-yyyy form.
    ''' Each field is padded or cut to its width.
    ''' </summary>
    Sub XXInterchain(ByVal xPerPr As Integer, ByVal xt As Integer, ByVal xY As Integer)

        Dim hlp As String

        Try
            Fase = 0
            erBnaam = ""
            hlp = ""
            hlp = "00000"

            Oude = PerList(xPerPr)
            ' Takes day, month and the last two year digits, so "dd-mm-yyyy" gives "ddmmyy".
            Oude = Microsoft.VisualBasic.Left(Oude, 2) + Mid(Oude, 4, 2) + Microsoft.VisualBasic.Right(Oude, 2)
            hlp = hlp + Oude

            ' Zeros are prefixed and the rightmost six kept, so xY 42 gives "000042"; a number
            ' with more than six digits loses its leading digits.
            Oude = "000000" + xY.ToString
            Oude = Microsoft.VisualBasic.Right(Oude, 6)
            hlp = hlp + Oude

            hlp = hlp + "000"
            ' The amount is made positive and its sign goes to the C/D flag further on. Bedrag's
            ' text is zero-padded or cut to its last nine characters.
            Getal = Math.Abs(Aa(xY, xt, xPerPr))
            Oude = "000000000" + Bedrag(Getal)
            Oude = Microsoft.VisualBasic.Right(Oude, 9)
            hlp = hlp + Oude

            Oude = " "
            hlp = hlp + Oude

            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xt))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            ' Padding with ten spaces and taking the left ten makes the description exactly ten
            ' characters, e.g. "Loon" plus six spaces.
            Oude = Oude + Space(10)
            Oude = Microsoft.VisualBasic.Left(Oude, 10)
            hlp = hlp + Oude

            ' The account, already cut to BHP(3) characters, is left-padded with zeros to eleven.
            Oude = "00000000000" + Microsoft.VisualBasic.Left(grt(xt), Convert.ToInt32(BHP(3)))
            Oude = Microsoft.VisualBasic.Right(Oude, 11)
            hlp = hlp + Oude

            ' Aa is evaluated again for the sign: "C" when negative, "D" for zero or positive.
            If Aa(xY, xt, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            hlp = hlp + Oude

            hlp = hlp + Space(27)
            hlp = hlp + "F"

            ' The period index becomes two digits: 3 gives "03", and 12 stays "12".
            Oude = "00" + xPerPr.ToString
            Oude = Microsoft.VisualBasic.Right(Oude, 2)
            hlp = hlp + Oude
            hlp = hlp + Space(43)
            hlp = hlp + " "
            hlp = hlp + "   "

            ExpRegel = hlp

            hlp = ""

            Fase = 99

        Catch ex As Exception
            erModule = "Journaal - FrmPrJourn - XXInterchain"
            ErPres()
        End Try
    End Sub

End Class
