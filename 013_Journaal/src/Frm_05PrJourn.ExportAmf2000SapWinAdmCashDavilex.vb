Imports LogiSal.GeneralFunctions
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.Interaction


Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one tab-separated line: year plus period, entry number, period date, description, a
    ''' fixed source text, account, C/D sign, the amount twice and a closing NL field.
    ''' </summary>
    Public Sub XXAMF2000(ByVal xPerPr As Integer,
                            ByVal xT As Integer,
                            ByVal xY As Integer)

        Try
            ' Fase records the step reached, so if an exception jumps to the catch it still holds
            ' the number of the last step started.
            Fase = 0 : ErBnaam = ""
            Dim ER As String
            Dim ReRegel As String = ""

            Fase = 3
            Oude = ditJaar.ToString
            er = xPerPr.ToString
            ' Period 3 becomes "03", so ditJaar with period 3 ends in 03, six characters in total
            ' for a four-digit year.
            If Len(er) < 2 Then er = "0" + er
            Oude = Oude + er
            er = ""
            ReRegel = Oude
            ReRegel = ReRegel + vbTab

            Fase = 5
            Oude = JRNlaatste.ToString
            Do While Len(Oude) < 10
                Oude = "0" + Oude
            Loop
            ' Numbers shorter than 10 digits are zero-padded (1234 gives 0000001234) and longer
            ' ones keep only their rightmost 10 digits.
            If Len(Oude) > 10 Then Oude = Strings.Right(Oude, 10)
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            Fase = 7
            Oude = PerList(xPerPr)
            ' Reorders a dd-mm-yyyy period date into yyyymmdd, relying on the day at positions
            ' 1-2, month at 4-5 and year in the last four characters.
            Oude = Strings.Right(Oude, 4) + Mid(Oude, 4, 2) + Strings.Left(Oude, 2)
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            Fase = 9
            ' BHP.Item(6) chooses the description: "0" or empty builds one from the account, "1"
            ' uses a fixed salary text, anything else is used as given.
            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            Fase = 11
            ReRegel = ReRegel + "SelnoDor"
            ReRegel = ReRegel + vbTab

            Fase = 13
            ' The account is cut to the length in BHP.Item(3); a non-numeric setting makes
            ' Convert.ToInt32 throw and the line is not produced.
            ReRegel = ReRegel + Strings.Left(grt(xT), Convert.ToInt32(BHP.Item(3)))
            ReRegel = ReRegel + vbTab

            Fase = 15
            ' A negative amount is marked C; zero and positive amounts are marked D.
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            Fase = 17
            Getal = Aa(xY, xT, xPerPr)
            If Getal < 0 Then Getal = Getal * -1
            Oude = Bedrag(Getal)
            ' The amount is written without its sign, since the sign is already carried by the C/D
            ' field, with an extra "0" appended to Bedrag's text.
            Oude = Oude + "0"
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            Fase = 21
            ReRegel = ReRegel + "EUR"
            ReRegel = ReRegel + vbTab

            Fase = 23
            Getal = Aa(xY, xT, xPerPr)
            If Getal < 0 Then Getal = Getal * -1
            Oude = Bedrag(Getal)
            Oude = Oude + "0"
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + vbTab

            '            20181002
            Fase = 25
            ReRegel = ReRegel + ("NL")

            ExpRegel = ReRegel
            ReRegel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXAMF2000" : ErPres()
        End Try
    End Sub

    Public Sub XXSap(ByVal xPerPr As Integer,
                     ByVal xT As Integer,
                     ByVal xY As Integer)

        Try
            Fase = 0 : ErBnaam = ""
            Dim ReRegel As String

            Fase = 3
            If EersteKeer = True Then
                ExactNr = 0
                EersteKeer = False
            End If

            Fase = 5
            ' Counts lines within the run, so the first line after EersteKeer gets 001.
            ExactNr = ExactNr + 1
            ReRegel = _
            "100NL01"

            Fase = 7
            Oude = JRNlaatste.ToString
            Oude = Trim(Oude)
            Oude = "0000000000" + Oude
            Oude = Strings.Right(Oude, 10)
            ReRegel = ReRegel + Oude

            Fase = 9
            Oude = PerList(xPerPr)
            ' Here the period date keeps day-month-year order: dd-mm-yyyy becomes ddmmyyyy.
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 4)
            ReRegel = ReRegel + Oude

            Fase = 11
            Oude = IntegerToString(ExactNr)
            Oude = Trim(Oude)
            Oude = "000" + Oude
            Oude = Strings.Right(Oude, 3)
            ReRegel = ReRegel + Oude

            Fase = 13
            Oude = PerList(xPerPr)
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 4)
            ReRegel = ReRegel + Oude

            ReRegel = ReRegel + "PIEUR          "

            Fase = 15
            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            Oude = Oude + Space(20)
            ' Padding with 20 spaces and then taking the left 20 gives a fixed 20-character field,
            ' truncating longer descriptions.
            Oude = Strings.Left(Oude, 20)
            ReRegel = ReRegel + Oude

            Fase = 17
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "50"
            Else
                ' The posting key is 50 for a negative amount and 40 for zero or positive.
                Oude = "40"
            End If
            ReRegel = ReRegel + Oude

            Fase = 21
            Oude = "00000000000" + Strings.Left(grt(xT), Convert.ToInt32(BHP.Item(3)))
            ' Eleven zeros are prefixed and the rightmost 10 kept, so short accounts are
            ' zero-filled and longer ones lose their leading characters.
            Oude = Strings.Right(Oude, 10)
            ReRegel = ReRegel + Oude

            Fase = 23
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = "0000000000000" + Bedrag(Getal)
            Oude = Strings.Right(Oude, 12)
            ' The 12-character right-aligned amount is split into 10 digits, a dot and the last 2:
            ' if Bedrag returns 123456 the field is 0000001234.56.
            Oude = Strings.Left(Oude, 10) + "." + Strings.Right(Oude, 2)
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "  "

            Fase = 25
            Oude = "0000000000" + xY.ToString
            ' xY is right-aligned in ten zero-filled characters, e.g. 42 gives 0000000042.
            Oude = Strings.Right(Oude, 10)
            ReRegel = ReRegel + Oude

            Fase = 27
            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            Oude = Oude + Space(18)
            ' The same description rule is applied again, this time in an 18-character field.
            Oude = Strings.Left(Oude, 18)
            ReRegel = ReRegel + Oude

            Fase = 29
            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            Oude = Oude + Space(20)
            Oude = Strings.Left(Oude, 20)
            ReRegel = ReRegel + Oude
            ' The final 20-character description is followed by a closing Z.
            ReRegel = ReRegel + "Z"

            Fase = 31
            ExpRegel = ReRegel
            ReRegel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXSap" : ErPres()
        End Try
    End Sub
    Public Sub XXWinAdm(ByVal xPerPr As Integer,
                        ByVal xT As Integer,
                        ByVal xY As Integer)

        Try
            Fase = 0 : ErBnaam = ""
            Dim ReRegel As String

            Oude = "Memo  "
            ReRegel = Oude

            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP.Item(3)))
            ' Builds a fixed-width line: a "Memo" prefix, the account, the signed amount, a
            ' 20-character description and a ddmmyy date.
            ReRegel = ReRegel + Oude + "    "

            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            Oude = Oude.Replace(",", ".")
            ' Commas become dots and a leading minus is removed, so the amount is unsigned and
            ' right-padded with spaces to at least 15 characters before the C/D letter is
            ' prefixed.
            If Strings.Left(Oude, 1) = "-" Then Oude = Strings.Right(Oude, Len(Oude) - 1)
            Do While Len(Oude) < 15
                Oude = Oude + " "
            Loop
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C" + Oude
            Else
                Oude = "D" + Oude
            End If
            ReRegel = ReRegel + Oude

            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            ' Longer descriptions are cut and shorter ones space-padded, giving exactly 20
            ' characters.
            If Len(Oude) > 20 Then Oude = Strings.Left(Oude, 20)

            Do While Len(Oude) < 20
                Oude = Oude + " "
            Loop
            ReRegel = ReRegel + Oude

            Oude = PerList(xPerPr)
            ' Only the last two year digits are kept: dd-mm-yyyy becomes ddmmyy.
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 2)
            ReRegel = ReRegel + Oude

            ExpRegel = ReRegel
            ReRegel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXWinAdm" : ErPres()
        End Try
    End Sub

    Public Sub XXCash(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)

        Try
            '20120725   -   xY toegevoegd
            Fase = 0 : ErBnaam = ""

            If EersteKeer = True Then
                ' On the first line only, the user is offered JRNlaatste as the default document
                ' number and that answer is used for every line of the run.
                CashBoekStnr = JRNlaatste.ToString
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Online"
                InpBoxDefault = CashBoekStnr
                InpBoxAntw = InputBox(MessBody, MessKop, InpBoxDefault)
                If (InpBoxAntw = "") Then
                    InpBoxAntw = InpBoxDefault
                End If
                If InpBoxAntw = "" Then
                    ' If the answer is still empty, both selection forms are closed and the
                    ' program ends.
                    Frm_05KeuzePer.Close()
                    Frm_05WgKies.Close()
                    End
                End If
                CashBoekStnr = InpBoxAntw
                EersteKeer = False
            End If

            Dim ER As String
            Dim ReRegel As String

            '    301=2105|302=12052007|303=1000       201=2105       |306= ok

            ReRegel = "301|301="
            Oude = ditJaar.ToString
            ' The key-301 value is the two-digit year followed by the two-digit period, e.g.
            ' period 5 gives yy05.
            Oude = Strings.Right(ditJaar.ToString, 2)
            er = xPerPr.ToString
            If Len(er) < 2 Then er = "0" + er
            Oude = Oude + er
            er = ""
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "|302="

            ' Keuze 0 takes the date from the period list; any other value uses DDtm, both in the
            ' same format code 5.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 5)
            Else
                Oude = ConvertDateToString(DDtm, 5)
            End If

            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "|303="

            Oude = CashBoekStnr
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "|901="

            Oude = BHP.Item(10)
            ' Strips leading and then trailing spaces from BHP.Item(10), but always leaves at
            ' least one character, so an all-space value stays a single space.
            Do While Strings.Left(Oude, 1) = " "
                If Len(Oude) = 1 Then Exit Do
                Oude = Strings.Right(Oude, Len(Oude) - 1)
            Loop
            Do While Strings.Right(Oude, 1) = " "
                If Len(Oude) = 1 Then Exit Do
                Oude = Strings.Left(Oude, Len(Oude) - 1)
            Loop

            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "|201="

            ReRegel = ReRegel + Strings.Left(grt(xT), Convert.ToInt32(BHP.Item(3)))
            ReRegel = ReRegel + "|306="

            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            ' The description is cut to 25 characters with no padding, since fields here are
            ' delimited by "|".
            If Len(Oude) > 25 Then Oude = Strings.Left(Oude, 25)
            ReRegel = ReRegel + Oude

            ' When BHP.Item(7) is 1 the 911 field is left out; otherwise xY is written there.
            If Val(BHP.Item(7)) = 1 Then
            Else
                ReRegel = ReRegel + "|911="
                Oude = xY.ToString
                ReRegel = ReRegel + Oude
            End If

            ReRegel = ReRegel + "|307="

            ' Unlike the other layouts, the amount keeps its sign and no C/D field is written.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ReRegel = ReRegel + Oude

            ExpRegel = ReRegel
            ReRegel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXCash" : ErPres()
        End Try
    End Sub

    Public Sub XXDaviAccount(ByVal xPerPr As Integer,
                            ByVal xT As Integer,
                            ByVal xY As Integer)

        Try
            Fase = 0 : ErBnaam = ""
            Dim ReRegel As String

            ' Builds a fixed-width line: a zero prefix, ddmmyy date, six-digit xY code, amount,
            ' description, account, C/D and padded trailing fields.
            ReRegel = "00000"
            Oude = PerList(xPerPr)
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 2)
            ReRegel = ReRegel + Oude
            Oude = xY.ToString
            If Len(Oude) > 2 Then Oude = Strings.Left(Oude, 2)
            If Len(Oude) = 1 Then Oude = "0" + Oude
            If Len(Oude) = 0 Then Oude = "01"
            ' xY is cut to two characters and zero-padded to six, with zero mapped to 01: 7 gives
            ' 000007, 123 gives 000012, 0 gives 000001.
            If Val(Oude) = 0 Then Oude = "01"
            Do While Len(Oude) < 6
                Oude = "0" + Oude
            Loop
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + "000"
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = Bedrag(Getal)
            ' The unsigned amount is left-padded with zeros to nine characters; longer amounts are
            ' kept whole, shifting the later fields.
            Do While Len(Oude) < 9
                Oude = "0" + Oude
            Loop
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + " "

            If BHP.Item(6) = "0" Or
               BHP.Item(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP.Item(6) = "1" Then
                Oude = "Salaris SelnoDor"
            Else
                Oude = BHP.Item(6)
            End If
            If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)
            Do While Len(Oude) < 10
                Oude = Oude + " "
            Loop
            ReRegel = ReRegel + Oude

            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP.Item(3)))
            ' The account is left-padded with zeros to 11 characters and is not cut if longer.
            Do While Len(Oude) < 11
                Oude = "0" + Oude
            Loop
            ReRegel = ReRegel + Oude

            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + Space(27)
            ReRegel = ReRegel + "0"

            Fase = 6
            Oude = xPerPr.ToString
            ' The period is written as two digits, e.g. 4 gives 04, between the fixed blank and
            ' zero filler fields.
            If Len(Oude) = 1 Then Oude = "0" + Oude
            ReRegel = ReRegel + Oude
            ReRegel = ReRegel + Space(43)
            ReRegel = ReRegel + "0"
            ReRegel = ReRegel + "  "

            ExpRegel = ReRegel
            ReRegel = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXDaviAccount" : ErPres()
        End Try
    End Sub

End Class
