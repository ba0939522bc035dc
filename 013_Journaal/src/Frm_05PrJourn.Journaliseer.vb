Imports C1.Win.C1Preview
Imports LogiSal

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form
    'JOURNALISEER =
    Private Sub Journaliseer()
        ' Slip rows up to this index are not read as posting rows: the loops start T at MR and
        ' increment before reading, so the first row examined is 20.
        Const MR As Integer = 19
        Dim O As String
        Dim T As Integer
        Dim S As Integer
        Dim Mnd As String
        Try
            ' Fase is set to a step number throughout the method, so when the Catch block runs it
            ' still holds the last step reached; ErBnaam likewise carries the row being processed.
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0
            T = MR
            GeneralFunctions.Fase = 5
            ' SpT advances on every call, even when Spec is False, so Specs columns stay aligned
            ' with slip count and are filled only in Spec mode: employee from EmpDex(Tel) and
            ' columns 2 to 4 of slip row 1.
            SpT = SpT + 1
            If Spec = True Then
                Specs(0, SpT) = GeneralFunctions.EmpDex(Tel)
                Specs(1, SpT) = GeneralFunctions.SL(1, 2)
                Specs(2, SpT) = GeneralFunctions.SL(1, 3)
                Specs(3, SpT) = GeneralFunctions.SL(1, 4)
            End If

            'eerste slip; eerste 20 regels

            If Keuze = 1 Then
                ' Both Boeken branches do the same thing: period is TVperiode and its label is
                ' built from DDtm as day-month plus the last four characters of the short date
                ' string, e.g. 5 March gives "05-03-" followed by those four characters.
                GeneralFunctions.Fase = 9
                If Boeken = True Then
                    GeneralFunctions.Fase = 11
                    Per = TVperiode
                    GeneralFunctions.Oude = DDtm.Day.ToString
                    If Len(GeneralFunctions.Oude) = 1 Then
                        GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
                    End If
                    Mnd = DDtm.Month.ToString
                    If Len(Mnd) = 1 Then
                        Mnd = "0" & Mnd
                    End If
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "-" & Mnd & "-" & Strings.Right(DDtm.ToShortDateString, 4)
                    PerList(TVperiode) = GeneralFunctions.Oude
                Else
                    GeneralFunctions.Fase = 15
                    Per = TVperiode
                    GeneralFunctions.Oude = DDtm.Day.ToString
                    If Len(GeneralFunctions.Oude) = 1 Then
                        GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
                    End If
                    O = DDtm.Month.ToString
                    If Len(O) = 1 Then O = "0" & O
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "-" & O & "-" & Strings.Right(DDtm.ToShortDateString, 4)
                    PerList(TVperiode) = GeneralFunctions.Oude
                End If
            Else
                ' Outside Keuze 1 the period number comes from column 2 of slip row 1 and its
                ' label from column 3; a non-numeric column 2 throws and the whole slip is
                ' abandoned in the Catch block.
                GeneralFunctions.Fase = 19
                Per = Convert.ToInt32(GeneralFunctions.SL(1, 2))
                PerList(Per) = GeneralFunctions.SL(1, 3)
            End If
            GeneralFunctions.Fase = 21
            ' Posting pass: T is incremented before use, so rows 20 up to the row just before the
            ' EINDESLIP marker are handled; if row 20 is the marker nothing is posted. Column 1 is
            ' the wage code, column 3 the amount, and each code range picks a debit (Tek 1) and
            ' credit (Tek -1) account passed to ErIn.
            Do Until GeneralFunctions.SL(T + 1, 1) = "EINDESLIP"  'regels
                GeneralFunctions.Fase = 23
                T = T + 1
                GeneralFunctions.ErBnaam = T.ToString & "  xx  " & GeneralFunctions.SL(T, 1)
                ' Codes 100-199 take both accounts from LK at index code-100: column 5 debited,
                ' column 6 credited. Example: code 105 with amount 250 adds 250 to account LK(5,5)
                ' and -250 to account LK(6,5).
                If Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 100 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 200 Then '100 -
                    GeneralFunctions.Fase = 26
                    GT = Convert.ToInt32(GeneralFunctions.LK(5, Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 100))
                    Tek = 1
                    ErIn(GT, T)

                    GeneralFunctions.Fase = 261
                    GeneralFunctions.ErBnaam = GeneralFunctions.SL(T, 1)
                    GeneralFunctions.ErBnaam = GeneralFunctions.LK(6, Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 100)
                    GT = Convert.ToInt32(GeneralFunctions.LK(6, Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 100))
                    Tek = -1
                    GeneralFunctions.Fase = 262
                    ErIn(GT, T)
                    GeneralFunctions.Getal = Aa(1, 0, 1)
                    GeneralFunctions.Fase = 263

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 200 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 300 Then '200 - Op te nemen open einde jaar
                    GeneralFunctions.Fase = 29
                    ' Codes 200-299 use a 30-entry block of WG per code: block start
                    ' (code-200)*30, entry +29 credited and +30 debited. Example: code 203 credits
                    ' WG(119) and debits WG(120).
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 200) * 30) + 29))
                    Tek = -1
                    GeneralFunctions.Fase = 291
                    ErIn(GT, T)
                    GeneralFunctions.Fase = 292
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 200) * 30) + 30))
                    Tek = 1
                    GeneralFunctions.Fase = 293
                    ErIn(GT, T)
                    GeneralFunctions.Fase = 294
                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 300 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 400 Then '300 - open einde jaar OPBRENGSTEN 
                    GeneralFunctions.Fase = 34
                    ' Codes 300-399 use the same WG offsets and signs as 200-299, measured from
                    ' 300.
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 300) * 30) + 29))

                    Tek = -1
                    GeneralFunctions.Fase = 341
                    ErIn(GT, T)

                    GeneralFunctions.Fase = 342
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 300) * 30) + 30))

                    Tek = 1
                    GeneralFunctions.Fase = 343

                    ErIn(GT, T)
                    GeneralFunctions.Fase = 344
                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 700 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 800 Then '700 - open einde jaar 
                    GeneralFunctions.Fase = 39
                    ' Codes 700-799 reverse the direction and use entry +28 instead of +29: entry
                    ' +28 debited, +30 credited. Example: code 702 debits WG(88) and credits
                    ' WG(90).
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 700) * 30) + 28))

                    Tek = 1
                    GeneralFunctions.Fase = 391
                    ErIn(GT, T)

                    GeneralFunctions.Fase = 392
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 700) * 30) + 30))

                    Tek = -1
                    GeneralFunctions.Fase = 393
                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 800 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 900 Then '800 - open einde jaar 
                    GeneralFunctions.Fase = 46
                    ' Codes 800-899 follow the same +28 debit / +30 credit pattern, measured from
                    ' 800.
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 800) * 30) + 28))

                    Tek = 1
                    GeneralFunctions.Fase = 461
                    ErIn(GT, T)

                    GeneralFunctions.Fase = 462
                    GT = Convert.ToInt32(GeneralFunctions.WG(((Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 800) * 30) + 30))

                    Tek = -1
                    GeneralFunctions.Fase = 463
                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 951 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) <= 959 Then 'Reserveren t boV. uurloon
                    GeneralFunctions.Fase = 52
                    ' Reserve codes 951-959 read ResStam row code-950; when its column 9 lies in
                    ' 16-19 the row is skipped without posting, otherwise column 16 is debited and
                    ' column 17 credited.
                    If Convert.ToInt32(GeneralFunctions.ResStam(Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 950, 9)) >= 16 And Convert.ToInt32(GeneralFunctions.ResStam(Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 950, 9)) <= 19 Then GoTo Lp1
                    GeneralFunctions.Fase = 54
                    GT = Convert.ToInt32(GeneralFunctions.ResStam(Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 950, 16))
                    Tek = 1
                    GeneralFunctions.Fase = 541
                    ErIn(GT, T)
                    GeneralFunctions.Fase = 542
                    GT = Convert.ToInt32(GeneralFunctions.ResStam(Convert.ToInt32(GeneralFunctions.SL(T, 1)) - 950, 17))
                    Tek = -1
                    GeneralFunctions.Fase = 543
                    ErIn(GT, T)
                    GeneralFunctions.Fase = 544

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 401 Then 'Gratificaties
                    GeneralFunctions.Fase = 59
                    ' Fixed codes draw both accounts from Grt2 pairs: 401 uses 1/2, 402 uses 3/4,
                    ' 499 uses 13/14, 900 uses 9/10 and 901 uses 11/12, each with the first entry
                    ' debited. Codes matching no branch post nothing.
                    GT = Grt2(1)
                    Tek = 1
                    ErIn(GT, T)

                    GT = Grt2(2)
                    Tek = -1

                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 402 Then 'Uitkering
                    GeneralFunctions.Fase = 64
                    GT = Grt2(3)

                    Tek = 1
                    ErIn(GT, T)

                    GT = Grt2(4)

                    Tek = -1

                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 410 Then 'Gratificaties
                    GeneralFunctions.Fase = 68
                    ' For 410 and 411 the direction is reversed: the first Grt2 entry (5 or 7) is
                    ' credited and the second (6 or 8) debited.
                    GT = Grt2(5)
                    Tek = -1
                    ErIn(GT, T)

                    GT = Grt2(6)
                    Tek = 1

                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 411 Then 'Uitkering
                    GeneralFunctions.Fase = 72
                    GT = Grt2(7)
                    Tek = -1
                    ErIn(GT, T)

                    GT = Grt2(8)
                    Tek = 1

                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 499 Then 'Pensioen VAK R
                    GeneralFunctions.Fase = 76
                    GT = Grt2(13)
                    Tek = 1
                    ErIn(GT, T)

                    GT = Grt2(14)
                    Tek = -1
                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 900 Then 'Pensioen voor zover ten laste W/G
                    GeneralFunctions.Fase = 84
                    GT = Grt2(9)
                    Tek = 1
                    ErIn(GT, T)

                    GT = Grt2(10)
                    Tek = -1

                    ErIn(GT, T)

                ElseIf Convert.ToInt32(GeneralFunctions.SL(T, 1)) = 901 Then 'Pensioen boven 't loon
                    GeneralFunctions.Fase = 91
                    GT = Grt2(11)

                    Tek = 1
                    ErIn(GT, T)

                    GT = Grt2(12)

                    Tek = -1
                    ErIn(GT, T)
                End If
Lp1:
                ' Runs for every row, including skipped reserve rows and unmatched codes, where GT
                ' still holds the account from an earlier row.
                GeneralFunctions.Getal = GT
            Loop

            GeneralFunctions.Fase = 103
            'subsidies 

            GeneralFunctions.Fase = 213


            ' Second pass over the same rows, done after all postings: for codes 410 and 411 the
            ' column 3 value is summed into LHplusEH for the current period. Val turns a
            ' non-numeric amount into 0, but column 1 must still convert to an integer.
            T = MR

            Do Until GeneralFunctions.SL(T + 1, 1) = "EINDESLIP" 'regels
                GeneralFunctions.Fase = 216
                T = T + 1
                'HOURS in BH id hoof van maand)

                If Convert.ToInt32(GeneralFunctions.SL(T, 1)) >= 410 And Convert.ToInt32(GeneralFunctions.SL(T, 1)) < 412 Then
                    GeneralFunctions.Fase = 219
                    LHplusEH(Per) = LHplusEH(Per) + Val(GeneralFunctions.SL(T, 3))
                End If
            Loop

            ' The four subsidy amounts sit in columns 6 to 9 of slip row 12; Subsidies ignores any
            ' that evaluate to zero.
            Subsidies(Val(GeneralFunctions.SL(12, 6)))
            Subsidies(Val(GeneralFunctions.SL(12, 7)))
            Subsidies(Val(GeneralFunctions.SL(12, 8)))
            Subsidies(Val(GeneralFunctions.SL(12, 9)))
            'UITZENDKRACHT gedeelte

            If Val(GeneralFunctions.SL(4, 4)) <> 0 Then
                GeneralFunctions.Fase = 331
                ' Column 5 of row 1 is the first index into Aa; a zero is replaced by "1" before
                ' every posting, here and in ErIn and Subsidies.
                If Convert.ToInt32(GeneralFunctions.SL(1, 5)) = 0 Then GeneralFunctions.SL(1, 5) = "1"
                GT = Grt2(15)
                Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + Val(GeneralFunctions.SL(4, 4))
                GT = Grt2(16)
                Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + Val(GeneralFunctions.SL(4, 4)) * -1
            End If
            GeneralFunctions.Fase = 337



            'EINDE UITZENDKRACHT
            GeneralFunctions.Fase = 92
            ' Third pass only for slips whose SlLaatste is at least 22. S starts at 19 and is
            ' incremented before reading row S+2, so the rows examined run from 22 to the row
            ' before EINDESLIP, which the loop tests as S+3.
            S = MR
            If GeneralFunctions.SlLaatste >= 22 Then
                Do Until GeneralFunctions.SL(S + 3, 1) = "EINDESLIP" 'EINDESLIP
                    GeneralFunctions.ErBnaam = S.ToString & "  ***   " & GeneralFunctions.SL(S, 1)
                    S = S + 1
                    T = 0
                    ' These ranges include their upper bound, unlike the posting pass, so code 300
                    ' falls in the first branch with T = 100 and, like code 200 with T = 0, fails
                    ' the 1-30 test below.
                    If Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) >= 200 And Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) <= 300 Then ' opbrengsten opnemen in kolom
                        T = Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) - 200

                    ElseIf Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) >= 300 And Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) <= 400 Then ' opbrengsten opnemen in kolom
                        T = Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) - 300

                    ElseIf Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) >= 700 And Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) <= 800 Then ' opbrengsten opnemen in kolom
                        T = Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) - 700
                    ElseIf Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) >= 800 And Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) <= 900 Then ' opbrengsten opnemen in kolom
                        T = Convert.ToInt32(GeneralFunctions.SL(S + 2, 1)) - 800
                    End If
                    GeneralFunctions.Fase = 93
                    If T > 0 And T < 31 Then
                        ' Looks at the WG entry at T*30+39; only when its characters 5 to 7 are
                        ' "555" is an extra amount posted.
                        GeneralFunctions.Oude = GeneralFunctions.WG(T * 30 + 39)
                        If Mid(GeneralFunctions.Oude, 5, 3) = "555" Then
                            ' That amount is Vutheffing percent of the absolute slip amount,
                            ' rounded to 2 decimals. Example: Vutheffing 3 and amount -200 give
                            ' 6.00, debited to Grt2(11) and credited to Grt2(12), the same pair
                            ' code 901 uses.
                            GeneralFunctions.Getal = GeneralFunctions.AfrondXDec((Vutheffing / 100) * Math.Abs(Val(GeneralFunctions.SL(S + 2, 3))), 2)
                            If Convert.ToInt32(GeneralFunctions.SL(1, 5)) = 0 Then GeneralFunctions.SL(1, 5) = "1"
                            ' When BHP(7) is 1 and Bestand is True, all postings are forced to
                            ' first index 1 regardless of the slip's own column 5.
                            If Val(GeneralFunctions.BHP(7)) = 1 And Bestand = True Then GeneralFunctions.SL(1, 5) = "1"
                            GeneralFunctions.Fase = 94
                            GT = Grt2(11)
                            Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + GeneralFunctions.Getal
                            GT = Grt2(12)
                            Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + (GeneralFunctions.Getal * -1)
                        End If
                    End If
                    GeneralFunctions.Fase = 99
                Loop
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - SubJournaliseer"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds one slip row's amount, signed by the shared Tek, to account eT for the current Per. In
    ''' Analyse mode it appends a detail record to Analy/AnalG instead, so the two modes never both
    ''' update.
    ''' </summary>
    Private Sub ErIn(ByVal eT As Integer, ByVal slT As Integer)
        'er in
        '22-01-13 8:20
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 3
            ' A negative account number is clamped to 0, so such postings still land in Aa rather
            ' than failing on the index.
            If eT < 0 Then eT = 0
            GeneralFunctions.Fase = 5
            If Convert.ToInt32(GeneralFunctions.SL(1, 5)) = 0 Then GeneralFunctions.SL(1, 5) = "1"
            If Analyse = True Then
                GeneralFunctions.Fase = 11
                ' Analysis record: account, wage code, period from row 1 column 2, first index,
                ' and employee; the amount in AnalG is the raw column 3 value times Tek, not
                ' rounded.
                AnalyLaatste = AnalyLaatste + 1
                Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(eT)
                Analy(2, AnalyLaatste) = GeneralFunctions.SL(slT, 1)
                Analy(3, AnalyLaatste) = GeneralFunctions.SL(1, 2)
                Analy(4, AnalyLaatste) = GeneralFunctions.SL(1, 5)
                Analy(5, AnalyLaatste) = GeneralFunctions.EmpDex(Tel)
                AnalG(0, AnalyLaatste) = Val(GeneralFunctions.SL(slT, 3)) * Tek
                GeneralFunctions.Fase = 17
                If GeneralFunctions.SL(slT, 1) = "eindeslip" Then Analy(2, AnalyLaatste) = "Subs"
            Else
                GeneralFunctions.Fase = 131
                If Val(GeneralFunctions.BHP(7)) = 1 And Bestand = True Then GeneralFunctions.SL(1, 5) = "1"
                GeneralFunctions.Fase = 137
                GeneralFunctions.Fase = 139
                ' Aa is indexed by (row 1 column 5, account, period); the amount is rounded to 2
                ' decimals before the sign is applied. Example: 12.345 with Tek -1 subtracts 12.35
                ' from the total under .NET's default rounding (12.34 if the stored double sits
                ' just below the midpoint).
                Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), eT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), eT, Per) + (Math.Round(Val(GeneralFunctions.SL(slT, 3)), 2) * Tek)
                GeneralFunctions.Fase = 141
                GeneralFunctions.Getal = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), eT, Per)
                GeneralFunctions.Fase = 142
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - SubErIn"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Posts one subsidy amount as a debit to Grt2(17) and a credit to Grt2(18) for the current
    ''' period, or records both as analysis rows in Analyse mode. Zero amounts do nothing and leave
    ''' SubsidiesGeprint unchanged.
    ''' </summary>
    Public Sub Subsidies(ByVal SubBedrag As Double)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If SubBedrag <> 0 Then
                SubsidiesGeprint = True
                GeneralFunctions.Fase = 3
                ' Here Val is used on column 5, so a non-numeric value is also treated as zero and
                ' replaced by "1".
                If Val(GeneralFunctions.SL(1, 5)) = 0 Then GeneralFunctions.SL(1, 5) = "1"
                GeneralFunctions.Fase = 5
                GT = Grt2(17)
                If Analyse = True Then
                    GeneralFunctions.Fase = 7
                    AnalyLaatste = AnalyLaatste + 1
                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(GT)
                    Analy(2, AnalyLaatste) = "Subs"
                    Analy(3, AnalyLaatste) = GeneralFunctions.SL(1, 2)
                    Analy(4, AnalyLaatste) = GeneralFunctions.SL(1, 5)
                    Analy(5, AnalyLaatste) = GeneralFunctions.EmpDex(Tel)
                    ' The two analysis rows carry + and - SubBedrag, as the Aa branch does.
                    AnalG(0, AnalyLaatste) = SubBedrag
                Else
                    GeneralFunctions.Fase = 13
                    Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + SubBedrag
                End If
                GeneralFunctions.Fase = 21
                GT = Grt2(18)
                If Analyse = True Then
                    GeneralFunctions.Fase = 26
                    AnalyLaatste = AnalyLaatste + 1
                    Analy(1, AnalyLaatste) = GeneralFunctions.IntegerToString(GT)
                    Analy(2, AnalyLaatste) = "Subs"
                    Analy(3, AnalyLaatste) = GeneralFunctions.SL(1, 2)
                    Analy(4, AnalyLaatste) = GeneralFunctions.SL(1, 5)
                    Analy(5, AnalyLaatste) = GeneralFunctions.EmpDex(Tel)
                    AnalG(0, AnalyLaatste) = SubBedrag * -1
                Else
                    GeneralFunctions.Fase = 417
                    GeneralFunctions.ErBnaam = GeneralFunctions.SL(1, 5)
                    Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(GeneralFunctions.SL(1, 5)), GT, Per) + (SubBedrag * -1)
                End If
                GeneralFunctions.Fase = 99
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - SubSubsidies"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A negative wheel delta zooms the preview out; any other delta, including zero, zooms it in.
    ''' </summary>
    Private Sub FrmPrJourn_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            If e.Delta < 0 Then

                Prev.PreviewPane.DoZoomOut()

            Else


                Prev.PreviewPane.DoZoomIn()

            End If
        End If
    End Sub

    Private Sub FrmPrJourn_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ReportFunctions.SetPreviewControlSize(Prev, Me)

    End Sub
End Class
