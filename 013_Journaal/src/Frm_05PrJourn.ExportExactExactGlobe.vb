Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the export text for period xPerPr, grt index xT and xY, and leaves it in ExpRegel
    ''' rather than returning it. Fase is moved forward before each step, and the catch block does
    ''' not reset it, so when ErPres runs, Fase still holds the step that failed.
    ''' </summary>
    Public Sub XXExact(ByVal xPerPr As Integer,
                       ByVal xT As Integer,
                       ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim R As String = ""
            If EersteKeer = True Then
                ExactNr += 1
                Fase = 1
                R &= IntegerToString(ExactNr)
                R &= ","
                Fase = 2
                R &= """M"""
                R &= ","
                Fase = 3
                ' Writes the padding back into BHP(10), so a value of "5" stays "05" for the
                ' detail line, which quotes BHP(10) without padding it again.
                If Len(BHP(10)) = 1 Then BHP(10) = "0" & BHP(10)
                R &= """" & BHP(10) & """"
                R &= ","
                Fase = 6
                Oude = IntegerToString(xPerPr)
                R &= """" & Oude & """"
                R &= ","
                Fase = 8
                R &= ""","
                Fase = 10
                ' Val gives 0 for blank or non-numeric text, so in those cases the JRNlaatste
                ' value is written; any other number leaves this field empty.
                If Val(BHP(12)) = 0 Then
                    Fase = 12
                    Oude = JRNlaatste.ToString
                    R &= """" & Oude & """"
                    R &= ","
                Else
                    Fase = 12
                    R &= ""","
                End If

                Fase = 14
                ' The loops below append fixed filler that does not depend on the input, so
                ' changing any count shifts every later value in the line.
                For i = 1 To 6
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 2
                    R &= ""","
                Next
                R &= ","
                For i = 1 To 1
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 3
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 3
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 2
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 4
                    R &= ""","
                Next
                R &= ","
                R &= ","
                R &= ","
                R &= ","

                Fase = 20
                For i = 1 To 2
                    R &= ""","
                Next
                R &= """"""
                R &= Environment.NewLine

                Fase = 22
                EersteKeer = False
            End If

            'Tussensaldo
            ExactNr += 1
            ' The detail line is written on every call, with or without a header.
            Fase = 30
            R &= IntegerToString(ExactNr)
            R &= ","
            Fase = 32
            R &= """M"""
            R &= ","
            Fase = 34
            R &= """" & BHP(10) & """"
            R &= ","
            Fase = 36
            Oude = ""

            For i = 1 To 3
                R &= ""","
            Next

            Fase = 38
            ' BHP(6) chooses the description: "0" or blank builds it from grt(xT), "1" uses a
            ' fixed text, and anything else is written as given.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 385
                Oude = "Salaris LogiSal"
            Else
                Fase = 387
                Oude = BHP(6)
            End If
            R &= """" & Oude & """"
            R &= ","
            Fase = 40
            Oude = PerList(xPerPr)
            Oude = DatumConversie(PerList(xPerPr), 2)
            R &= """" & Oude & """"
            R &= ","
            Fase = 42
            ' Keeps the first BHP(3) characters of grt(xT): "4000 Lonen" with BHP(3) = "4" gives
            ' "4000". Text in BHP(3) that is not a number makes Convert.ToInt32 throw, which ends
            ' in the catch block with Fase at 42.
            R &= """" & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & """"
            R &= ","
            Fase = 44
            Oude = ""

            ' Unlike the filler loops, each pass here adds an empty quoted value followed by a
            ' comma.
            For i = 1 To 3
                R &= """" & Oude & ""","
            Next
            Fase = 46
            ' The result of Aa is passed through Bedrag and written without quotes, so it is the
            ' only unquoted value in this part of the line.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            R &= Oude & ","
            Fase = 48
            For i = 1 To 2
                R &= ""","
            Next
            R &= ","

            For i = 1 To 1
                R &= ""","
            Next
            R &= ","

            For i = 1 To 3
                R &= ""","
            Next
            R &= ","

            For i = 1 To 3
                R &= ""","
            Next
            R &= ","
            Fase = 50
            ' When BHP(7) is 1, the xY field is left empty; otherwise xY is written as a quoted
            ' number.
            If Val(BHP(7)) = 1 Then
                R &= ""","
            Else
                Oude = xY.ToString
                R &= """" & Oude & """"
                R &= ","
            End If

            Fase = 52
            For i = 1 To 1
                R &= ""","
            Next
            R &= ","
            Fase = 54
            ' Written quoted here, while the other builder writes the same 0 without quotes.
            R &= """0"","

            Fase = 56
            For i = 1 To 3
                R &= ""","
            Next
            R &= ","
            R &= ","
            R &= ","
            R &= ","

            Fase = 58
            For i = 1 To 2
                R &= ""","
            Next
            R &= """"""

            ' R is cleared once its text is copied to ExpRegel.
            ExpRegel = R
            R = ""

            Fase = 99

        Catch ex As Exception
            ' Names this method for ErPres, next to the Fase value reached.
            ErModule = "Journaal - FrmPrJourn - XXExact"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as XXExact, but on the first call it asks the user for the entry number. Its
    ''' header line also carries the description and the period date, and the entry number comes
    ''' from that answer instead of JRNlaatste.
    ''' </summary>
    Public Sub XXEXACTGLOBE(ByVal xPerPr As Integer,
                       ByVal xT As Integer,
                       ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim R As String = ""
            Dim BkstNr As String = ""
            If EersteKeer = True Then
                ExactNr += 1
                ' BkstNr is still blank at this point, so the default offered in the prompt is
                ' only the zero prefix.
                Oude = "00000" & BkstNr
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Globe"
                InpBoxDefault = Oude
                ' The prompt appears only while EersteKeer is True, so the user is asked once per
                ' run.
                InpBoxAntw = InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw = "" Then
                    InpBoxAntw = InpBoxDefault
                End If
                ' The answer is stored in ExOnBkstNr because later calls skip the prompt but still
                ' read the entry number from it.
                ExOnBkstNr = InpBoxAntw
                BkstNr = ExOnBkstNr
                Fase = 1
                R &= IntegerToString(ExactNr)
                R &= ","
                Fase = 2
                R &= """M"""
                R &= ","
                Fase = 3
                If Len(BHP(10)) = 1 Then BHP(10) = "0" & BHP(10)
                R &= """" & BHP(10) & """"
                R &= ","
                Fase = 6
                R &= ""","
                Fase = 8
                R &= ""","
                Fase = 10
                ' Same Val test as in XXExact, but the number written here is the one the user
                ' entered.
                If Val(BHP(12)) = 0 Then
                    Fase = 12
                    Oude = ExOnBkstNr
                    R &= """" & Oude & """"
                    R &= ","
                Else
                    Fase = 14
                    R &= ""","
                End If
                Fase = 16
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
                R &= """" & Oude & """"
                R &= ","
                Fase = 40
                Oude = PerList(xPerPr)
                ' Removes the separators from a date of the form dd-mm-yyyy, giving ddmmyyyy: two
                ' characters, then the two from position 4, then the last four. This only holds
                ' when PerList gives exactly that layout.
                Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
                R &= """" & Oude & """"
                R &= ","

                Fase = 14
                For i = 1 To 4
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 2
                    R &= ""","
                Next
                R &= ","
                For i = 1 To 1
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 3
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 3
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 2
                    R &= ""","
                Next
                R &= ","

                For i = 1 To 4
                    R &= ""","
                Next
                R &= ","
                R &= ","
                R &= ","
                R &= ","

                Fase = 20
                For i = 1 To 2
                    R &= ""","
                Next
                R &= """"""
                R &= Environment.NewLine

                Fase = 22
                EersteKeer = False
            End If

            'Tussensaldo
            ExactNr += 1
            Fase = 30
            R &= IntegerToString(ExactNr)
            R &= ","
            Fase = 32
            R &= """M"""
            R &= ","
            Fase = 34
            R &= """" & BHP(10) & """"
            R &= ","
            Fase = 36
            Oude = ""

            For i = 1 To 1
                R &= ""","
            Next
            Fase = 8
            R &= ""","
            Fase = 10
            ' Detail lines repeat the entry number from the first call's prompt, so every line of
            ' the run shares it.
            If Val(BHP(12)) = 0 Then
                Fase = 12
                Oude = ExOnBkstNr
                R &= """" & Oude & """"
                R &= ","
            Else
                Fase = 14
                R &= ""","
            End If

            Fase = 38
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
            R &= """" & Oude & """"
            R &= ","
            Fase = 40
            Oude = PerList(xPerPr)
            ' Same reshaping as in the header, so the header and the detail lines carry the same
            ' date text.
            Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
            R &= """" & Oude & """"
            R &= ","
            Fase = 42
            ' Same truncation as in XXExact, and it fails the same way if BHP(3) is not a number.
            R &= """" & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & """"
            R &= ","
            Fase = 44
            Oude = ""

            For i = 1 To 3
                R &= """" & Oude & ""","
            Next
            Fase = 46
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            R &= Oude & ","
            Fase = 48
            For i = 1 To 2
                R &= ""","
            Next
            R &= ","

            For i = 1 To 1
                R &= ""","
            Next
            R &= ","

            For i = 1 To 3
                R &= ""","
            Next
            R &= ","

            For i = 1 To 3
                R &= ""","
            Next
            R &= ","
            Fase = 50
            ' xY is always written here; this builder has no BHP(7) test.
            Oude = IntegerToString(xY)
            R &= """" & Oude & ""","

            Fase = 52
            For i = 1 To 1
                R &= ""","
            Next
            Fase = 54
            ' The zero is written without quotes, unlike the "0" in XXExact.
            R &= "0,"

            Fase = 56
            ' Four passes here, where XXExact uses three, so the trailing fields sit one position
            ' further along than in XXExact.
            For i = 1 To 4
                R &= ""","
            Next
            R &= ","
            R &= ","
            R &= ","
            R &= ","

            Fase = 58
            For i = 1 To 2
                R &= ""","
            Next
            R &= """"""
            ' As in XXExact, the caller must take ExpRegel before the next call overwrites it.
            ExpRegel = R
            R = ""

            Fase = 99

        Catch ex As Exception
            ' Names this builder so that an error report tells it apart from XXExact.
            ErModule = "Journaal - FrmPrJourn - XXExactGlobe"
            ErPres()
        End Try
    End Sub

End Class
