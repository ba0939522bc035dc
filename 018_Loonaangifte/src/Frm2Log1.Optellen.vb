Imports LogiSal.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one payslip, held in the shared SL array, into the return totals for employee EN and
    ''' index TN, then rebuilds DivCod for them. Most totals are only added to, so calling it twice
    ''' for the same slip counts that slip twice. Slip rows start at 20 and end at the row before
    ''' the one whose column 1 reads "EINDESLIP". Column 1 holds the code, column 3 the amount and
    ''' column 5 a text with tags.
    ''' </summary>
    Public Sub Optellen()
        Try
            Dim I As Integer
            Dim extra As Boolean
            Dim WGFarr As Integer
            Dim WGFarrEigen As Integer
            Dim ResPos As Integer
            Dim SRcode As String


            ' Fase is set before each stage, so when an exception reaches the Catch at the end it
            ' still holds the stage that was running.
            Fase = 2

            ' For 2013 an empty flag string in SL(19,2) becomes "1111", so every gate read from it
            ' below is open. The later Substring(3, 1) reads need at least four characters there.
            If Val(Jaar) = 2013 AndAlso Len(SL(19, 2)) = 0 Then
                SL(19, 2) = "1111"
            End If


            Fase = 3


            ' A positive SL(15,5) takes the first branch. Otherwise the wage and the insurance
            ' wage are gated by the characters of SL(19,2).
            If Val(SL(15, 5)) > 0 Then

                LL.Items.Add(IntegerToString(EN) & " Artiest beschikking " & SL(15, 5))

                ' When SL(6,5) and SL(8,5) are both zero, the wage is built from the slip lines
                ' instead. A code 100-199 counts if its LK(4) flag string has "J" at any of
                ' positions 11-14, or if the line's own text starts with "1".
                If Val(SL(6, 5)) + Val(SL(8, 5)) = 0 Then

                    Fase = 18

                    ' Starting at 19 and incrementing before use makes row 20 the first one read;
                    ' a slip whose row 20 is the marker adds nothing. Every loop below walks the
                    ' slip this way.
                    I = 19
                    Do Until SL(I + 1, 1) = "EINDESLIP"
                        I = I + 1
                        ' Codes 100-199 index the LK table at code minus 100, so code 137 reads
                        ' LK(4, 37); every 100-199 loop below uses this mapping.
                        If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                            If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 11, 1) = "J" Or _
                                Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 13, 1) = "J" Or Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 14, 1) = "J" Or Mid(SL(I, 5), 1, 1) = "1" Then
                                LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(I, 3))
                            End If
                        End If
                    Loop

                Else

                    ' Otherwise SL(15,5) is added on top of the two amounts, e.g. 2000 + 300 + 500
                    ' = 2800.
                    LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5)) + Val(SL(15, 5))
                End If

                ' LnSV is overwritten, not added to: it becomes the running LnLbPh total minus
                ' this slip's SL(15,5), floored at zero. Example: LnLbPh 2800 with SL(15,5) 500
                ' gives 2300, while SL(15,5) 3000 gives 0.
                LnSV(1, EN, TN) = LnLbPh(1, EN, TN)
                LnSV(1, EN, TN) = LnSV(1, EN, TN) - Val(SL(15, 5))

                If LnSV(1, EN, TN) < 0 Then
                    LnSV(1, EN, TN) = 0
                End If

            Else

                ' The first character of SL(19,2) gates the wage; SL(8,5) goes into both LnLbPh
                ' and LnTabBB.
                If Strings.Left(SL(19, 2), 1) = "1" Then
                    LnLbPh(1, EN, TN) = LnLbPh(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
                    LnTabBB(1, EN, TN) = LnTabBB(1, EN, TN) + Val(SL(8, 5))
                End If


                ' The insurance wage is added once if character 2, 4 or 5 of SL(19,2) is "1". The
                ' ElseIf chain keeps it from being added twice when several of them are set.
                If Mid(SL(19, 2), 2, 1) = "1" Then
                    LnSV(1, EN, TN) = LnSV(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
                ElseIf SL(19, 2).Substring(3, 1) = "1" Then
                    LnSV(1, EN, TN) = LnSV(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
                ElseIf (SL(19, 2) & "0000").Substring(4, 1) = "1" Then
                    LnSV(1, EN, TN) = LnSV(1, EN, TN) + Val(SL(6, 5)) + Val(SL(8, 5))
                End If

            End If

            Fase = 7

            LvLpRegToeg(1, EN, TN) = LvLpRegToeg(1, EN, TN) + Val(SL(14, 5))

            Fase = 8

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    ' Components with "J" at flag position 17 go into VakBsl, unless the line is
                    ' tied to a slot switched on in SL(4,9).
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 17, 1) = "J" Then

                        Fase = 9

                        extra = False

                        Fase = 91

                        If SL(I, 5).Length >= 13 Then

                            ' Characters 11-13 of the line text hold a code, and subtracting 950
                            ' maps 951-959 to slots 1-9, so "953" gives slot 3. Any other value
                            ' fails the range check and the line still counts, as does a text
                            ' shorter than 13 characters.
                            ResPos = ConvertToInt32(SL(I, 5).Substring(10, 3)) - 950

                            Fase = 92

                            If ResPos > 0 And ResPos < 10 Then
                                Fase = 93

                                ' Padding SL(4,9) with nine spaces keeps a short string from
                                ' throwing. A space reads as off, so the line is still counted.
                                If (SL(4, 9) & Space(9)).Substring(ResPos - 1, 1) = "1" Then
                                    extra = True
                                End If
                            End If

                        End If

                        If Not extra Then
                            VakBsl(1, EN, TN) = VakBsl(1, EN, TN) + Val(SL(I, 3))
                        End If

                    End If
                End If
            Loop


            Fase = 10

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                ' Each row is tested against all nine codes 951-959. ResStam at row code minus 950
                ' describes that code, and its column 9 must be below 16.
                For ResNr As Integer = 951 To 959
                    If ConvertToInt32(SL(I, 1)) = ResNr AndAlso Val(ResStam(ResNr - 950, 9)) < 16 Then
                        ' The ResStam column 2 description is matched without regard to case. It
                        ' must contain VAKANTIE or HOLIDAY and none of DAGEN, SOC or UREN, and
                        ' columns 7 and 8 must not be "J".
                        If InStr(UCase(ResStam(ResNr - 950, 2)), "DAGEN") = 0 And InStr(UCase(ResStam(ResNr - 950, 2)), "SOC") = 0 And InStr(UCase(ResStam(ResNr - 950, 2)), "UREN") = 0 Then
                            If InStr(UCase(ResStam(ResNr - 950, 2)), "VAKANTIE") > 0 Or InStr(UCase(ResStam(ResNr - 950, 2)), "HOLIDAY") > 0 Then
                                If ResStam(ResNr - 950, 8) <> "J" And ResStam(ResNr - 950, 7) <> "J" Then
                                    Fase = 11
                                    ' ResNr - 951 is the zero-based form of the same slot, so 953
                                    ' reads character 3 of SL(4,9). A "1" there, which above also
                                    ' drops linked components from VakBsl, keeps this line out of
                                    ' OpgRchtVakbsl.
                                    If (SL(4, 9) & Space(9)).Substring(ResNr - 951, 1) <> "1" Then
                                        OpgRchtVakbsl(1, EN, TN) = OpgRchtVakbsl(1, EN, TN) + Val(SL(I, 3))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Loop

            Fase = 12

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    ' Position 28 of the LK(4) flag string is a category letter. "C" lines go to
                    ' ExtrSal, and the loops below use "V", "W", "A", "E" and "F" the same way.
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "C" Then
                        ExtrSal(1, EN, TN) = ExtrSal(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If
            Loop


            Fase = 13

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "V" Then
                        VerstrAanv(1, EN, TN) = VerstrAanv(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If
            Loop

            Fase = 14
            Dim arc As Integer
            Dim extraBetaalPos As Integer
            Dim ArrayPos As Integer

            extraBetaalPos = 0
            ArrayPos = 0

            ' Wn > 100 en Wn < 200
            For WGFarr = 0 To 9
                ' A ResStam row 0-9 is linked to a component when its column 15 holds a code from
                ' 101 to 199. The first two rows whose component has category "C" give codes 950
                ' plus the row number, e.g. rows 2 and 5 give 952 and 955; any further rows are
                ' ignored.
                If Val(ResStam(WGFarr, 15)) > 100 And Val(ResStam(WGFarr, 15)) < 200 Then
                    Oude = Mid(LK(4, ConvertToInt32(ResStam(WGFarr, 15)) - 100), 28, 1)
                    If Mid(LK(4, ConvertToInt32(ResStam(WGFarr, 15)) - 100), 28, 1) = "C" Then
                        If extraBetaalPos = 0 Then
                            extraBetaalPos = 950 + WGFarr
                        Else
                            If ArrayPos = 0 Then
                                ArrayPos = 950 + WGFarr
                            End If
                        End If
                    End If

                End If
            Next

            Fase = 16

            ' Slip lines carrying the first linked code are added to OpgRchtExtrSal.
            If extraBetaalPos >= 950 And extraBetaalPos < 960 Then
                I = 19
                Do Until SL(I + 1, 1) = "EINDESLIP"
                    I = I + 1
                    If ConvertToInt32(SL(I, 1)) = extraBetaalPos Then
                        OpgRchtExtrSal(1, EN, TN) = OpgRchtExtrSal(1, EN, TN) + Val(SL(I, 3))
                    End If
                Loop
            End If

            Fase = 17

            ' Slip lines carrying the second linked code are added to the same total.
            If ArrayPos >= 950 And extraBetaalPos < 960 Then
                I = 19
                Do Until SL(I + 1, 1) = "EINDESLIP"
                    I = I + 1
                    If ConvertToInt32(SL(I, 1)) = ArrayPos Then
                        OpgRchtExtrSal(1, EN, TN) = OpgRchtExtrSal(1, EN, TN) + Val(SL(I, 3))
                    End If
                Loop
            End If

            Fase = 18
            'Optellen Wn 100 t/m 200 bij Looncomponenten

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                ' A component counts toward LnInGld when its flags have "1" at positions 5 and 10,
                ' its category is not "E" and LK(3) is not 15. Failing that, category "F" alone is
                ' enough, and the ElseIf means no line is added twice.
                If ConvertToDouble(SL(I, 1)) >= 100 And ConvertToDouble(SL(I, 1)) < 200 Then
                    If LK(4, ConvertToInt32(SL(I, 1)) - 100).Substring(4, 1) = "1" And _
                        LK(4, ConvertToInt32(SL(I, 1)) - 100).Substring(9, 1) = "1" And LK(4, ConvertToInt32(SL(I, 1)) - 100).Substring(27, 1) <> "E" And Not ConvertToDouble(LK(3, ConvertToInt32(SL(I, 1)) - 100)) = 15 Then
                        LnInGld(1, EN, TN) = LnInGld(1, EN, TN) + ConvertToDouble(SL(I, 3))

                        'Alle looncomponenten met code "F" naar LnInGld
                    ElseIf LK(4, ConvertToInt32(SL(I, 1)) - 100).Substring(27, 1) = "F" Then
                        LnInGld(1, EN, TN) = LnInGld(1, EN, TN) + ConvertToDouble(SL(I, 3))

                    End If
                End If
            Loop


            Fase = 20
            'Optellen Wn 100 t/m 200 bij Loon opgaaf

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    ' Categories W, A, V and E together make up WrdLn. The V and A lines are also
                    ' counted in VerstrAanv and PrGebrAut.
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "W" Or Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "A" Or Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "V" Or Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "E" Then
                        WrdLn(1, EN, TN) = WrdLn(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If
            Loop


            Fase = 22

            ' Only when Emp(70) is from 11 to 15 are components with "2" at flag position 30 added
            ' to LnOwrk.
            If Val(Emp(70)) >= 11 And Val(Emp(70)) <= 15 Then

                I = 19
                Do Until SL(I + 1, 1) = "EINDESLIP"
                    I = I + 1
                    If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                        If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 30, 1) = "2" Then
                            LnOwrk(1, EN, TN) = LnOwrk(1, EN, TN) + Val(SL(I, 3))
                        End If
                    End If
                Loop

            End If

            Fase = 24

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                ' Codes 410 and 411 are added with their sign reversed.
                If ConvertToInt32(SL(I, 1)) = 410 Or ConvertToInt32(SL(I, 1)) = 411 Then
                    IngLbPh(1, EN, TN) = IngLbPh(1, EN, TN) + Val(SL(I, 3)) * (-1)
                End If
            Loop

            Fase = 26

            ' SL(17,5) is a list of bases separated by "*", and Gt picks the field. The loop
            ' leaves arc on star Gt-1 and WGFarr on star Gt, and Mid takes the text between them.
            ' With "10*20*30*40*50*" and Gt = 4, arc is 9 and WGFarr is 12, giving "40". The
            ' string must hold at least Gt stars, or the length goes negative and Mid throws into
            ' the outer Catch.
            Oude = SL(17, 5)
            Gt = 4
            WGFarr = InStr(Oude, "*")
            For I = 2 To Gt
                arc = WGFarr
                WGFarr = InStr(WGFarr + 1, Oude, "*")
            Next
            Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
            Getal = Val(Oude)
            ' Field 4 is added to GrWAOAof. Fields 1, 2, 3, 5, 6 and 7 are read the same way
            ' further on for the other bases.
            GrWAOAof(1, EN, TN) = GrWAOAof(1, EN, TN) + Getal


            ' A "1" at character 2 of SL(17,4) also adds this field to GrPMA. The same character
            ' later sets a DivCod flag.
            If Mid(SL(17, 4), 2, 1) = "1" Then
                GrPMA(1, EN, TN) = GrPMA(1, EN, TN) + Getal

            End If


            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                ' Premium lines are found by the tag in their text. Codes 200-399 are negated
                ' before adding, 700-899 are added as stored, and other ranges never count. The
                ' trailing "*" in each tag keeps, for example, "WNSWA*" from matching
                ' "WNSWAOBASIS*".
                If ConvertToInt32(SL(I, 1)) >= 200 And ConvertToInt32(SL(I, 1)) < 300 Then
                    If InStr(SL(I, 5), "WNSWAOBASIS*") > 0 Then
                        PrWAOAof(1, EN, TN) = PrWAOAof(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 300 And ConvertToInt32(SL(I, 1)) < 400 Then
                    If InStr(SL(I, 5), "WNSWAOBASIS*") > 0 Then
                        PrWAOAof(1, EN, TN) = PrWAOAof(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then
                    If InStr(SL(I, 5), "WNSWAOBASIS*") > 0 Then
                        PrWAOAof(1, EN, TN) = PrWAOAof(1, EN, TN) + Val(SL(I, 3))
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then
                    If InStr(SL(I, 5), "WNSWAOBASIS*") > 0 Then
                        PrWAOAof(1, EN, TN) = PrWAOAof(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If
            Loop

            ' With relationship kind 7 and no premium, the base is cleared. This wipes everything
            ' accumulated for EN and TN so far, not just this slip's share.
            If Val(AardArbeidsverhouding(Emp(40))) = 7 And PrWAOAof(1, EN, TN) = 0 Then
                GrWAOAof(1, EN, TN) = 0
            End If

            Fase = 28
            Oude = SL(17, 5)
            Gt = 5
            WGFarr = InStr(Oude, "*")
            For I = 2 To Gt
                arc = WGFarr
                WGFarr = InStr(WGFarr + 1, Oude, "*")
            Next
            Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
            Getal = Val(Oude)
            GrWgaWhk(1, EN, TN) = GrWgaWhk(1, EN, TN) + Getal


            Dim ExclBtwHoog As Boolean = False

            ' ExclBtwHoog is set for one client and employer-number combination only.
            If LogiKlantnr = "10490" And WgNr = "990" Then 'Neem 990, niet 025!!!
                'Dan mag er niet op het totaalbedrag over 11,85% WHK berekend worden.
                ExclBtwHoog = True
            End If

            I = 19

            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 200 And ConvertToInt32(SL(I, 1)) < 300 Then
                    If InStr(SL(I, 5), "WNSWHK*") > 0 Then
                        If ExclBtwHoog Then
                            ' In that mode only lines with rate 1.185 in column 4 count, and only
                            ' their 0.185/1.185 share, rounded to cents: an amount of 118.50 adds
                            ' 18.50. Lines with any other rate add nothing.
                            If Val(SL(I, 4)) = 1.185 Then
                                PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + AfrondXDec(Val(SL(I, 3)) / 1.185 * 0.185, 2) * (-1)
                                Fase = 123
                            End If
                        Else
                            PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + Val(SL(I, 3)) * (-1)
                        End If
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 300 And ConvertToInt32(SL(I, 1)) < 400 Then
                    If InStr(SL(I, 5), "WNSWHK*") > 0 Then
                        If ExclBtwHoog Then
                            If Val(SL(I, 4)) = 1.185 Then
                                PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + AfrondXDec(Val(SL(I, 3)) / 1.185 * 0.185, 2) * (-1)
                                Fase = 123
                            End If
                        Else
                            PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + Val(SL(I, 3)) * (-1)
                        End If
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then
                    If InStr(SL(I, 5), "WNSWHK*") > 0 Then
                        If ExclBtwHoog Then
                            If Val(SL(I, 4)) = 1.185 Then
                                PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + AfrondXDec(Val(SL(I, 3)) / 1.185 * 0.185, 2)
                                Fase = 123
                            End If
                        Else
                            PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + Val(SL(I, 3))
                        End If
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then
                    If InStr(SL(I, 5), "WNSWHK*") > 0 Then
                        If ExclBtwHoog Then
                            If Val(SL(I, 4)) = 1.185 Then
                                PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + AfrondXDec(Val(SL(I, 3)) / 1.185 * 0.185, 2)
                                Fase = 123
                            End If
                        Else
                            PrWgaWhk(1, EN, TN) = PrWgaWhk(1, EN, TN) + Val(SL(I, 3))
                        End If
                    End If
                End If
            Loop

            ' This uses the same clearing rule as GrWAOAof, applied to GrWgaWhk.
            If Val(AardArbeidsverhouding(Emp(40))) = 7 And PrWgaWhk(1, EN, TN) = 0 Then
                GrWgaWhk(1, EN, TN) = 0
            End If

            Fase = 281
            Oude = SL(17, 5)
            Gt = 7
            WGFarr = InStr(Oude, "*")
            For I = 2 To Gt
                arc = WGFarr
                WGFarr = InStr(WGFarr + 1, Oude, "*")
            Next
            Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
            Getal = Val(Oude)
            ' Field 7 gives GrUFO, and its premium lines carry "WNSUFO*".
            GrUFO(1, EN, TN) = GrUFO(1, EN, TN) + Getal

            Fase = 29
            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 200 And ConvertToInt32(SL(I, 1)) < 300 Then
                    If InStr(SL(I, 5), "WNSUFO*") > 0 Then
                        PrUFO(1, EN, TN) = PrUFO(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 300 And ConvertToInt32(SL(I, 1)) < 400 Then
                    If InStr(SL(I, 5), "WNSUFO*") > 0 Then
                        PrUFO(1, EN, TN) = PrUFO(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then
                    If InStr(SL(I, 5), "WNSUFO*") > 0 Then
                        PrUFO(1, EN, TN) = PrUFO(1, EN, TN) + Val(SL(I, 3))
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then
                    If InStr(SL(I, 5), "WNSUFO*") > 0 Then
                        PrUFO(1, EN, TN) = PrUFO(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If
            Loop

            Fase = 33

            ' The last line tagged "WNSWA*" that has "SRCODE=" supplies the sector code. The five
            ' characters after the seven-character marker are taken, so a marker at position 1
            ' yields characters 8-12.
            SRcode = ""
            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If InStr(SL(I, 5), "WNSWA*") > 0 Then
                    WGFarr = InStr(SL(I, 5), "SRCODE=")
                    Fase = 302
                    If WGFarr > 0 Then
                        SRcode = Mid(SL(I, 5), WGFarr + 7, 5)
                    End If
                End If
            Loop

            Fase = 35
            'SRCODE Zetten
            If SRcode = "" Then
                For I = 11 To 19
                    If Mid(Emp(94), I, 1) = "1" Then
                        WGFarr = (I - 1) * 30 + 52
                        If WG(WGFarr) = "WNSWA*" Then
                            If WG(WGFarr - 1) = "J" Then
                                Oude = WG(WGFarr + 26)
                                If Strings.Left(Oude, 6) = "SRCODE" Then
                                    SRcode = Strings.Right(Oude, 5)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            Fase = 37
            If SRcode = "" Then
                'Als er nog steeds geen SRCODE gevonden is, de sector van de werkgever
                SRcode = SRcodeWG
            End If

            Fase = 39
            ' SRcode is looked up in sectRisCode(0..WgfSrTeller), and a match leaves WGFarr on
            ' that index. When the search passes the last filled index, the code is stored in the
            ' next slot and logged once. Example: slots "A","B" with WgfSrTeller 1 and code "C"
            ' store "C" in slot 2 and use index 2.
            WGFarr = -1
            Do While True
                Fase = 303
                WGFarr = WGFarr + 1
                If WGFarr > WgfSrTeller Then
                    Fase = 304
                    WgfSrTeller = WgfSrTeller + 1
                    Fase = 305
                    ' The table has slots 0-4. Once WgfSrTeller is 4, each new code overwrites
                    ' slot 4, and the index is clamped to 4 below. WgfSrTeller is not local, so
                    ' the order in which employees are processed decides each code's slot.
                    If WgfSrTeller > 4 Then
                        WgfSrTeller = 4
                    End If
                    Fase = 306
                    sectRisCode(WgfSrTeller) = SRcode
                    LL.Items.Add("SectorRisico " & SRcode & " (Wn " & IntegerToString(EN) & ")")
                    Fase = 307
                    Exit Do
                End If
                Fase = 309
                If (sectRisCode(WGFarr) = SRcode) Then
                    Exit Do
                End If
            Loop

            If WGFarr > 4 Then
                WGFarr = 4
            End If
            ' WGFarrEigen keeps the sector index because WGFarr is reused as a scratch position
            ' below.
            WGFarrEigen = WGFarr

            Fase = 41

            ' Field 2 goes into GrWgf under this sector index when character 2 of SL(19,2) is "1"
            ' or the slip is marked "EndMndAow".
            If Mid(SL(19, 2), 2, 1) = "1" Or SL(4, 12) = "EndMndAow" Then

                'Grondslag WGF eigen risico
                'Bij EndMndAow moet dit per se opgeteld

                Oude = SL(17, 5)
                Gt = 2
                WGFarr = InStr(Oude, "*")
                For I = 2 To Gt
                    arc = WGFarr
                    WGFarr = InStr(WGFarr + 1, Oude, "*")
                Next
                Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
                Getal = Val(Oude)
                GrWgf(1, EN, TN, WGFarrEigen) = GrWgf(1, EN, TN, WGFarrEigen) + Getal
                ' This check sees only premiums added by earlier calls, since this slip's premiums
                ' are added just below. The check after the loop repeats it with them included.
                If Val(AardArbeidsverhouding(Emp(40))) = 7 And PrWgf(1, EN, TN, WGFarrEigen) = 0 Then
                    GrWgf(1, EN, TN, WGFarrEigen) = 0
                End If

            ElseIf Mid(SL(19, 2), 2, 1) = "0" And Mid(SL(19, 2), 4, 1) = "1" Then
            End If


            Fase = 30

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1

                Fase = 301
                If ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then

                    If InStr(SL(I, 5), "WNSWA*") > 0 Then
                        PrWgf(1, EN, TN, WGFarrEigen) = PrWgf(1, EN, TN, WGFarrEigen) + Val(SL(I, 3))

                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then

                    If InStr(SL(I, 5), "WNSWA*") > 0 Then
                        PrWgf(1, EN, TN, WGFarrEigen) = PrWgf(1, EN, TN, WGFarrEigen) + Val(SL(I, 3))

                    End If

                End If
            Loop

            If Val(AardArbeidsverhouding(Emp(40))) = 7 And PrWgf(1, EN, TN, WGFarrEigen) = 0 Then
                GrWgf(1, EN, TN, WGFarrEigen) = 0
            End If

            Fase = 40
            Oude = SL(17, 5)
            WGFarr = InStr(Oude, "*")
            ' Field 1 is everything before the first "*". A string with no "*" makes the length
            ' -1, and Left throws.
            Oude = Strings.Left(Oude, WGFarr - 1)
            Getal = Val(Oude)
            GrAwf(1, EN, TN) = GrAwf(1, EN, TN) + Getal


            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 200 And ConvertToInt32(SL(I, 1)) < 300 Then
                    If InStr(SL(I, 5), "WNSWE*") > 0 Then
                        PrAwf(1, EN, TN) = PrAwf(1, EN, TN) + Val(SL(I, 3)) * (-1)

                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 300 And ConvertToInt32(SL(I, 1)) < 400 Then
                    If InStr(SL(I, 5), "WNSWE*") > 0 Then
                        PrAwf(1, EN, TN) = PrAwf(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then
                    If InStr(SL(I, 5), "WNSWE*") > 0 Then
                        PrAwf(1, EN, TN) = PrAwf(1, EN, TN) + Val(SL(I, 3))
                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then
                    If InStr(SL(I, 5), "WNSWE*") > 0 Then
                        PrAwf(1, EN, TN) = PrAwf(1, EN, TN) + Val(SL(I, 3))
                    End If

                End If

            Loop

            If Val(AardArbeidsverhouding(Emp(40))) = 7 And PrAwf(1, EN, TN) = 0 Then
                GrAwf(1, EN, TN) = 0
            End If

            Fase = 42
            Oude = SL(17, 5)
            Gt = 3
            WGFarr = InStr(Oude, "*")
            For I = 2 To Gt
                arc = WGFarr
                WGFarr = InStr(WGFarr + 1, Oude, "*")
            Next
            Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
            Getal = Val(Oude)
            ' GrBijdrZvw receives both field 3 here and field 6 below.
            GrBijdrZvw(1, EN, TN) = GrBijdrZvw(1, EN, TN) + Getal

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1


                If ConvertToInt32(SL(I, 1)) >= 700 And ConvertToInt32(SL(I, 1)) < 800 Then
                    If InStr(SL(I, 5), "WNSZVW*") > 0 Then
                        WghZvw(1, EN, TN) = WghZvw(1, EN, TN) + Val(SL(I, 3))

                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 800 And ConvertToInt32(SL(I, 1)) < 900 Then
                    If InStr(SL(I, 5), "WNSZVW*") > 0 Then
                        WghZvw(1, EN, TN) = WghZvw(1, EN, TN) + Val(SL(I, 3))
                    End If

                End If
            Loop

            Fase = 43
            Oude = SL(17, 5)
            Gt = 6
            WGFarr = InStr(Oude, "*")
            For I = 2 To Gt
                arc = WGFarr
                WGFarr = InStr(WGFarr + 1, Oude, "*")
            Next
            Oude = Mid(Oude, arc + 1, WGFarr - arc - 1)
            Getal = Val(Oude)
            GrBijdrZvw(1, EN, TN) = GrBijdrZvw(1, EN, TN) + Getal


            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1

                If ConvertToInt32(SL(I, 1)) >= 200 And ConvertToInt32(SL(I, 1)) < 300 Then
                    If InStr(SL(I, 5), "WNSZVWV*") > 0 Then
                        BijdrZvw(1, EN, TN) = BijdrZvw(1, EN, TN) + Val(SL(I, 3)) * (-1)

                    End If
                ElseIf ConvertToInt32(SL(I, 1)) >= 300 And ConvertToInt32(SL(I, 1)) < 400 Then
                    If InStr(SL(I, 5), "WNSZVWV*") > 0 Then
                        BijdrZvw(1, EN, TN) = BijdrZvw(1, EN, TN) + Val(SL(I, 3)) * (-1)

                    End If

                End If


            Loop


            Fase = 44

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    Oude = LK(4, ConvertToInt32(SL(I, 1)) - 100)
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "A" Then
                        PrGebrAut(1, EN, TN) = PrGebrAut(1, EN, TN) + Val(SL(I, 3))
                    End If
                End If

            Loop

            Fase = 46

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 28, 1) = "E" Then
                        ' Category "E" amounts are negated into WrknBijdrAut. The same category is
                        ' excluded from LnInGld above.
                        WrknBijdrAut(1, EN, TN) = WrknBijdrAut(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                End If
            Loop

            Fase = 50

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 22, 1) = "J" Then
                        ' Flag position 22 "J" is negated into LvLpReg, while position 20 "J"
                        ' below goes to Reisk unchanged.
                        LvLpReg(1, EN, TN) = LvLpReg(1, EN, TN) + Val(SL(I, 3)) * (-1)
                    End If
                End If
            Loop

            Fase = 52

            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                If ConvertToInt32(SL(I, 1)) >= 100 And ConvertToInt32(SL(I, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(I, 1)) - 100), 20, 1) = "J" Then
                        Reisk(1, EN, TN) = Reisk(1, EN, TN) + Val(SL(I, 3))
                    End If

                End If
            Loop


            Fase = 54
            VerrArbKrt(1, EN, TN) = VerrArbKrt(1, EN, TN) + Val(SL(5, 1))
            Fase = 56

            Fase = 58

            Fase = 741
            Dim code As Integer
            Dim CodeStr As String

            code = ConvertToInt32(Emp(70))
            CodeStr = IntegerToString(code)

            ' SL(5,4) is added to AantVerlU only for Emp(70) codes 11, 13, 15 and 17.
            If CodeStr = "11" Or CodeStr = "13" Or CodeStr = "15" Or CodeStr = "17" Then

                AantVerlU(1, EN, TN) = AantVerlU(1, EN, TN) + Val(SL(5, 4))

            End If


            Fase = 591

            ' These three fields take the slip's value instead of adding it, and only when it is
            ' non-zero. The last non-zero slip wins, and a zero keeps the earlier value.
            If Val(SL(4, 7)) <> 0 Then
                CtrctLn(1, EN, TN) = Val(SL(4, 7))
            End If
            If Val(SL(4, 6)) <> 0 Then
                AantCtrctUrenPWk(1, EN, TN) = Val(SL(4, 6))
            End If
            If Val(SL(4, 8)) <> 0 Then
                BedrRntKstvPersl(1, EN, TN) = Val(SL(4, 8))
            End If

            ' The DivCod left by an earlier call is kept before it is rebuilt, so its position 17
            ' can be read at the end. Once that position is "J", it stays "J" on every later call.
            Dim ContrUren As String = DivCod(1, EN, TN)

            'Ivm Optellen bij Divisiecode :

            Fase = 60
            ' DivCod is rebuilt from scratch from character 1 of SL(2,1), then its characters 3-5.
            ' For a "DAG" slip, with case ignored and VasteLbTab False, character 5 is replaced by
            ' "5". Example: "X 123" gives "X123", or "X125" for such a slip.
            DivCod(1, EN, TN) = Strings.Left(SL(2, 1), 1)
            Oude = Mid(SL(2, 1), 3, 3)

            If UCase(SL(2, 3)) = "DAG" And VasteLbTab = False Then
                Oude = Mid(SL(2, 1), 3, 2) & "5"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 62

            WGFarr = 0
            Oude = ""

            Dim LoonAand As Boolean = True

            ' Blocks start at 50, 80 … 920, and (I - 20) / 30 turns them into block numbers 1-30.
            ' Any block with this tag whose flag is not "N" ends the search with LoonAand True. If
            ' all such blocks are "N" it ends False, and if none exists it stays True with WGFarr
            ' 0.
            For I = 50 To 920 Step 30
                If WG(I + 2) = "WNSWAOBASIS*" Then
                    WGFarr = ConvertToInt32((I - 20) / 30)
                    If WG(I + 1) = "N" Then
                        LoonAand = False
                    Else
                        LoonAand = True
                        Exit For
                    End If
                End If
            Next

            Oude = "N"
            If LoonAand Then
                Oude = "J"
            End If
            If Oude = "N" Then
                'Geen deelname, velden blijven leeg
            Else

                ' The flag is "J" only if character k of the first 30 characters of SL(2,4) is
                ' "1", where k is the block found; WGFarr 0 gives "N". After that, "AOWER", a "0"
                ' at character 4 of SL(19,2) or Emp(70) 17 force "N".
                Oude = "0"
                If WGFarr > 0 Then
                    Oude = Strings.Left(SL(2, 4), 30)
                    Oude = Mid(Oude, WGFarr, 1)
                End If
                If Oude = "1" Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If

                If SL(4, 4) = "AOWER" Then
                    Oude = "N"
                End If

                If SL(19, 2).Substring(3, 1) = "0" Then
                    Oude = "N"
                End If

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If


            End If

            ' ErIsEenVerz is only set to True here, never cleared, so one insured employee still
            ' in service keeps it True.
            If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 70

            ' The second flag applies the same rules to the "WNSWE*" block.
            WGFarr = 0
            Oude = ""
            LoonAand = True
            For I = 50 To 920 Step 30
                If WG(I + 2) = "WNSWE*" Then
                    WGFarr = ConvertToInt32((I - 20) / 30)
                    If WG(I + 1) = "N" Then
                        LoonAand = False
                    Else
                        LoonAand = True
                        Exit For
                    End If
                End If
            Next

            Oude = "N"

            If LoonAand Then
                Oude = "J"
            End If
            If Oude = "N" Then
                'Geen deelname, velden blijven leeg
            Else
                Oude = "0"
                If WGFarr > 0 Then
                    Oude = Strings.Left(SL(2, 4), 30)
                    Oude = Mid(Oude, WGFarr, 1)
                End If
                If Oude = "1" Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If

                If SL(4, 4) = "AOWER" Then
                    Oude = "N"
                End If

                If SL(19, 2).Substring(3, 1) = "0" Then
                    Oude = "N"
                End If

                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If


            End If

            ' For one office name and employer number, a "0" at character 17 of Emp(94) forces
            ' "J", overriding the rules above.
            If instellingen.naamKantoor.ToUpper = "VOORBEELD ADMINISTRATIEKANTOOR" And WgNr = "410" And Emp(94).Substring(16, 1) = "0" Then
                Oude = "J"
            End If

            If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 72

            ' The third flag comes straight from the last character of SL(2,4).
            If Strings.Right(SL(2, 4), 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            If Oude = "J" And Val(Emp(70)) = 17 Then
                Oude = "N"
            End If

            If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude


            Fase = 74
            ' There is no Exit For, so the last block tagged "WNSZVW*" with flag "J" is used. A
            ' "1" at character k of Emp(94) then means "J".
            WGFarr = 0
            For I = 50 To 920 Step 30
                If WG(I + 2) = "WNSZVW*" And WG(I + 1) = "J" Then
                    WGFarr = ConvertToInt32((I - 20) / 30)
                End If
            Next
            Oude = "N"
            Oude2 = "N"
            If WGFarr > 0 Then
                If Mid(Emp(94), WGFarr, 1) = "1" Then
                    Oude = "J"
                End If
            End If

            ' Eerst de alternatieven
            If Oude = "J" Then
                Oude2 = "K"
            Else
                Oude2 = "A"
            End If
            ' Dan vrijstellingsgronden overnemen
            If Val(Emp(72)) = 1 Then
                Oude2 = "H"
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "H"
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "G"
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "G"
            End If


            Fase = 75
            WGFarr = 0
            For I = 50 To 920 Step 30
                If WG(I + 2) = "WNSZVWV*" Then
                    If WG(I + 1) = "J" Then
                        WGFarr = ConvertToInt32((I - 20) / 30)
                    End If
                End If
            Next

            Oude = "N"
            If WGFarr > 0 Then
                If Mid(Emp(94), WGFarr, 1) = "1" Then
                    Oude = "J"
                End If

            End If
            ' When the "WNSZVWV*" block is also on, "K" becomes "N" and "A", "H" or "G" become
            ' "M"; otherwise the letter from above is kept. Example: both blocks on with no
            ' exemption give "N", and only the first on gives "K".
            If Oude = "J" Then
                If Oude2 = "A" Then
                    Oude = "M"
                ElseIf Oude2 = "K" Then
                    Oude = "N"
                Else
                    Oude = "M"
                End If
            Else
                Oude = Oude2
            End If

            Try
                ' A "1" at character 22 of Emp(58) gives "L" over everything else. A shorter
                ' Emp(58) throws, and the inner Try swallows that, so the letter from above
                ' stands.
                If (Emp(58).Substring(21, 1) = "1") Then
                    Oude = "L"
                End If
            Catch ex As Exception
                Err.Clear()
            End Try

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 76

            ' The letter is copied when SL(16,1) is S, Z or O; anything else becomes "-".
            If SL(16, 1) = "S" Or SL(16, 1) = "Z" Or SL(16, 1) = "O" Then
                Oude = SL(16, 1)
            Else
                Oude = "-"
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude


            Fase = 78

            'Eindeloon
            If Strings.Right(SL(2, 1), 2) = "NN" Then
                Oude = "N"
            Else
                Oude = "J"
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude


            Fase = 79

            'PremfritWajong = POSITIE 71
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & "N"


            'PremFrVrijwAV = POSITIE 72
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & "N"
            Fase = 792

            'WAO-dagloner = POSITIE 73
            If Mid(SL(17, 4), 2, 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            Fase = 793
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & "N"

            'POSITIE 75
            Fase = 794
            If Mid(SL(17, 4), 5, 1) = "1" Then
                Oude = "J"
            Else
                Oude = "N"
            End If
            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            'Werkgeversverkl. = POSITIE 76
            Fase = 795
            If Mid(SL(17, 4), 6, 1) = "J" Then
                Oude = "J"
            Else
                Oude = "N"
            End If

            DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

            'POSITIE 77
            Fase = 79
            ' This reads the DivCod saved before the rebuild: a "J" at its position 17 is kept,
            ' and otherwise a positive SL(12,5) gives "J".
            If Mid(ContrUren, 17, 1) = "J" Then
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & "J"
            Else
                If Val(SL(12, 5)) > 0 Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude
            End If

            Fase = 796
            ' Emp(37) is fitted to exactly four characters: "7" becomes "0007", and "12345" keeps
            ' "2345".
            Oude = Emp(37)
            While Oude.Length < 4
                Oude = "0" & Oude
            End While
            If Oude.Length > 4 Then Oude = Strings.Right(Oude, 4)
            DivCod(1, EN, TN) += Oude

            If EN = 20 Then
                Fase = 456
            End If

            Fase = 6912

            ' SL(12,1) is appended at whatever length it has, so the positions of the fields after
            ' it depend on it.
            If SL(4, 4) = "AOWER" Then DivCod(1, EN, TN) += "A" Else DivCod(1, EN, TN) += "N"

            'Ivm Optellen bij Contractant
            DivCod(1, EN, TN) += SL(12, 1)

            'Ivm Optellen bij Eindloon
            Oude = SL(11, 8).Trim
            ' SL(11,8) becomes two characters: "5" gives "05" and anything longer than two gives
            ' "00". An empty value adds nothing.
            If Oude.Length = 1 Then Oude = "0" & Oude
            If Oude.Length > 2 Then Oude = "00"
            DivCod(1, EN, TN) += Oude

            ' AardArbeidsverhouding
            DivCod(1, EN, TN) += AardArbeidsverhouding(SL(11, 9))

            'Optellen Looncode bij Verrekeningen

            Fase = 92

            ' Each step looks two rows past I. Codes 200-900 map to WG block code minus the group
            ' base, e.g. 712 to block 12, whose value at 20 + 30k + 19 is tested. When its
            ' characters 5-7 are "555", Getal becomes VutHeffing percent of the absolute amount
            ' rounded to cents, e.g. 10 and -250 give 25.00.
            I = 19
            Do Until SL(I + 1, 1) = "EINDESLIP"
                I = I + 1
                WGFarr = 0
                If Val(SL(I + 2, 1)) >= 200 And Val(SL(I + 2, 1)) <= 300 Then
                    WGFarr = ConvertToInt32(SL(I + 2, 1)) - 200
                ElseIf Val(SL(I + 2, 1)) >= 300 And Val(SL(I + 2, 1)) <= 400 Then
                    WGFarr = ConvertToInt32(SL(I + 2, 1)) - 300
                ElseIf Val(SL(I + 2, 1)) >= 700 And Val(SL(I + 2, 1)) <= 800 Then
                    WGFarr = ConvertToInt32(SL(I + 2, 1)) - 700
                ElseIf Val(SL(I + 2, 1)) >= 800 And Val(SL(I + 2, 1)) <= 900 Then
                    WGFarr = ConvertToInt32(SL(I + 2, 1)) - 800
                End If

                If WGFarr > 0 And WGFarr < 31 Then
                    Oude = WG(WGFarr * 30 + 39)
                    If Mid(Oude, 5, 3) = "555" Then
                        Getal = AfrondXDec(VutHeffing / 100 * Math.Abs(Val(SL(I + 2, 3))), 2)

                    End If
                End If

            Loop

        Catch ex As Exception
            ' Any exception ends the method here. Totals updated before the failing stage keep
            ' their new values and the later stages are skipped. ErModule names the method for
            ' ErPres.
            ErModule = "LA(dn) - FrmLog1 - SubOptellen"
            ErPres()
        End Try

    End Sub


End Class
