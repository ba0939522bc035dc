Imports LogiSal.GeneralFunctions

''' <summary>
''' The whole correction runs once, from Load, on shared arrays. Per employee, the slip file goes
''' into lsf. Each booked slip is loaded into SL, filtered by period and patched line by line by
''' PremWijz, EmpdeelWijz or ResWijz. It is then copied back into lsf before the file is written.
''' The list box LA is the only record of what changed.
''' </summary>
Public Class Frm5Log

    ''' <summary>
    ''' JA carries GrensCheck's verdict to WijzDoen: 1 means the current slip lies inside the chosen
    ''' period, 0 means it is skipped.
    ''' </summary>
    Dim JA, Toud, Youd, Fout, Ynw, EenX As Integer
    ''' <summary>
    ''' NwePremie holds a recalculated premium in whole cents, and Rest the fraction left over,
    ''' which decides rounding up in ResWijz and in the single-line branch of PremWijz.
    ''' </summary>
    Dim NwePremie, Rest As Double


    ''' <summary>
    ''' KeyPreview is on, so the form sees keys before its controls: Enter is turned into Tab to
    ''' move focus, and F1 or F2 opens the help page.
    ''' </summary>
    Private Sub Frm5Log_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each routine sets Fase at its steps and ErModule in its catch block, so the report
            ' from ErPres shows where an exception happened.
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True ' Verhindert DING ton
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.payroll-help.example/html/helpdesk/Corrigeren_WGpremies.htm")
                e.SuppressKeyPress = True ' Verhindert DING ton
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' No input is asked for here: showing the form starts the whole correction at once, and the
    ''' log fills while it runs.
    ''' </summary>
    Private Sub Frm5Log_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            WijzDoen()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Frm_Load"
            ErPres()
        End Try
    End Sub


    Sub WijzDoen()

        Try
            Dim j, i, h, n As Integer
            ' The close button stays hidden until processing ends (it reappears at Fase 151).
            ' Refresh paints the change before the long loop holds the UI thread.
            CmdCancel.Visible = False : Me.Refresh()
            LA.Items.Clear()
            Fase = 12

            LA.Items.Add("Bezig met werkgever " & WgNaam)
            If EmpDeelOok Then LA.Items.Add("Empdelen ook")

            T = 0 : Y = 0
            LeesEmpDex()
            ' EmpDex is used from 1 to EmpLaatste, and the first four characters of each entry are
            ' the employee number.
            For h = 1 To EmpLaatste
                Fase = 20
                ' All 10000 x 15 cells of SlOud are cleared for every employee, so a shorter file
                ' never leaves rows of the previous employee behind.
                For i = 1 To 10000
                    For j = 1 To 15
                        SlOud(i, j) = ""
                    Next
                Next
                Fase = 30
                Y = 0 : T = 0
                EmpNr = Microsoft.VisualBasic.Left(EmpDex(h), 4)
                ' With WgNr "123" and an entry starting "0012", ErBnaam becomes Pad &
                ' "123\123SL0012.DAT".
                ErBnaam = Pad & WgNr & "\" & WgNr & "SL" & Microsoft.VisualBasic.Left(EmpDex(h), 4) & ".DAT"
                LA.Items.Add("Werknemer " & EmpNr)
                LeesSlipFile(WgNr, EmpNr) ' Leest lsf file en vult lsf() en lsfLaatste
                ' Only rows 1 to lsfLaatste are copied into SlOud and SlNw, so rows past the end
                ' of this file stay empty.
                For j = 1 To lsfLaatste
                    For i = 1 To 15
                        SlOud(j, i) = lsf(j, i)
                        SlNw(j, i) = lsf(j, i)
                    Next
                Next
                n = lsfLaatste ' .. vanaf = Tand van de laatste slip
                Ynw = 0
                Youd = 0
                BoeknEind = False
                Reeks = 0
                ' Slips are fetched by sequence number Reeks, starting at 1, until LeesBoeking
                ' returns a slip whose first cell is "LEEG".
                While Not BoeknEind
                    Reeks = Reeks + 1
                    Fase = 5670
                    LeesBoeking(Reeks) ' In SL() staat de boeking = slip Reeks (uit BoekLinx) 
                    EenX = n
                    Fase = 5680
                    If SL(1, 1) = "LEEG" Then
                        BoeknEind = True
                        Getal = 9999
                        LA.Items.Add(SL(1, 1))

                    Else
                        Dim SlipOk As Boolean = True
                        ' GrensCheck doen
                        If PeriodeKeuze Then
                            GrensCheck() ' zet JA = 0 als slip uit de periode valt
                            If JA = 0 Then SlipOk = False
                        End If
                        If SlipOk Then
                            Fase = 31
                            ' The log line becomes "SalSpec" followed by SL(1,2) and SL(1,3), each
                            ' followed by " - ".
                            Oude = "SalSpec"
                            For j = 2 To 3
                                Oude = Oude & SL(1, j) & " - "
                            Next
                            LA.Items.Add(Oude)
                            ' The scan starts at row 20 and looks one row ahead. The row just
                            ' before EINDESLIP is therefore never visited, and the change routines
                            ' can read row i+1 without passing the end marker.
                            i = 20
                            Do While SL(i + 1, 1) <> "EINDESLIP"
                                ' Choices 0 to 2 match a tag text in column 5; "*" is a literal
                                ' character for InStr, not a wildcard. Choice 3 matches by code:
                                ' with ChInhNr 12, codes 212 and 312 go to EmpdeelWijz and 712 and
                                ' 812 to PremWijz. Choice 4 matches code 962 through ResWijz.
                                If InhKeuze = 0 And InStr(SL(i, 5), "WNSWA*") > 0 Then
                                    PremWijz(i)
                                ElseIf InhKeuze = 1 And InStr(SL(i, 5), "WNSWAOBASIS*") > 0 Then
                                    PremWijz(i)
                                ElseIf InhKeuze = 2 And InStr(SL(i, 5), "WNSWHK*") > 0 Then
                                    PremWijz(i)
                                ElseIf InhKeuze = 3 Then
                                    Fase = 39
                                    If EmpDeelOok AndAlso (Val(SL(i, 1)) - 200 = ChInhNr Or Val(SL(i, 1)) - 300 = ChInhNr) Then EmpdeelWijz(i)

                                    If Val(SL(i, 1)) - 700 = ChInhNr Or Val(SL(i, 1)) - 800 = ChInhNr Then PremWijz(i)

                                ElseIf InhKeuze = 4 Then
                                    Fase = 41
                                    If Val(SL(i, 1)) - 950 = ChInhNr Then ResWijz(i)
                                End If
                                Fase = 51
                                ' Both blocks rewrite the whole column 5 of any line containing
                                ' SRCODE. The new text still contains SRCODE, so when SRchange and
                                ' GaatOmSector are both set, the SectNieuw value written second is
                                ' the one kept.
                                If SRchange Then
                                    If InStr(SL(i, 5), "SRCODE") > 0 Then
                                        SL(i, 5) = "0000000000WNSWA*SRCODE=03501"
                                    End If
                                End If
                                Fase = 53
                                If GaatOmSector Then
                                    If InStr(SL(i, 5), "SRCODE") > 0 Then
                                        SL(i, 5) = "0000000000WNSWA*SRCODE=" & SectNieuw
                                    End If
                                End If

                                i = i + 1
                            Loop

                            Fase = 65
                            ' Only slips that passed the period check reach this step, so only
                            ' those are written back into lsf.
                            BoekingNaarLsf(Reeks) ' Zet SL in LSF
                        End If
                    End If
                End While
                Fase = 101
                ' The file is written for every employee, even when no line matched.
                SchrijfSlipFile(WgNr, EmpNr)
                LA.Items.Add("Slipfile opslaan " & WgNr & "/" & EmpNr)
                LA.Items.Add("")

            Next
            Fase = 133
            LA.Items.Add("Klaar. Print een loonstaat (blok werkgeversdelen) voor controle.")
            LA.Items.Add("Vergeet niet (aanvullende) journaalposten te maken.")
            LA.Items.Add("De correcties worden door LogiSal automatisch meegenomen in de eerstvolgende loonaangifte.")
            Fase = 151
            CmdCancel.Visible = True : Me.Refresh()


            Oude = "Klaar. Print een loonstaat (blok werkgeversdelen) voor controle." : Oude = Oude & vbCr
            Oude = Oude & "Vergeet niet (aanvullende) journaalposten te maken." : Oude = Oude & vbCr
            Oude = Oude & "De correcties worden door LogiSal automatisch meegenomen in de eerstvolgende loonaangifte."

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub WijzDoen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' lsf is walked from row 1, counting STARTSLIP rows. At the Bnr-th one, SlLaatste rows of SL
    ''' overwrite lsf from that row on. Example: Bnr 2 with STARTSLIP at rows 1 and 45 fills rows 45
    ''' to 44+SlLaatste. Scanning stops at lsfLaatste or at a "LEEG" row, and a Bnr beyond the
    ''' number of slips changes nothing.
    ''' </summary>
    Sub BoekingNaarLsf(Bnr As Integer)
        Dim k, j, n, Yaant As Integer
        ' Invullen: SL (e.g. boeking uit BOEKL#.DAT), Bnr = welke boeking (1 -/- n)
        ' Uitvoer: neemt de boeking in SL() over in lsf() en vult lsfLaatste
        Try
            Fase = 0 : ErBnaam = ""
            Yaant = 0
            n = 0
            Do
                Fase = 31
                Yaant = Yaant + 1
                If Yaant > lsfLaatste Then
                    Exit Do
                End If
                If lsf(Yaant, 1) = "LEEG" Then
                    Exit Do
                End If
                Fase = 32
                If lsf(Yaant, 1) = "STARTSLIP" Then
                    Fase = 33
                    n = n + 1
                    If n = Bnr Then
                        Fase = 34
                        For k = 1 To SlLaatste
                            For j = 1 To 15
                                lsf(Yaant, j) = SL(k, j)
                            Next
                            Yaant = Yaant + 1
                        Next
                    End If
                End If

            Loop

            Oude = ""

        Catch ex As Exception
            ErModule = "PremieKorr - Frm5Log - BoekingNaarLSF"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Only codes 950 to 959 whose percentage equals ProcOud are recalculated. The premium is
    ''' computed fresh from the basis in column 2, not scaled from the old premium.
    ''' </summary>
    Sub ResWijz(Rw As Integer)
        Try
            ' This is an exact Double comparison, so the stored percentage must parse to exactly
            ' ProcOud.
            If Val(SL(Rw, 4)) = ProcOud Then
                If Val(SL(Rw, 1)) >= 950 And Val(SL(Rw, 1)) < 960 Then

                    Oude = "Gevonden: Grondslag "
                    Oude = Oude & SL(Rw, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Rw, 3)
                    LA.Items.Add(Oude)
                    ' ProcNw times the basis gives cents directly. Example: basis 2500.00 at
                    ' ProcNw 1.5 gives 3750, written as "37.50". Basis 1234.57 at 2 gives 2469.14,
                    ' and Rest 0.14 leaves it at "24.69".
                    NwePremie = ProcNw * Val(SL(Rw, 2)) ' Premie per 10.000
                    NwePremie = Int(NwePremie)

                    Rest = ProcNw * Val(SL(Rw, 2)) - NwePremie
                    If Rest >= 0.5 Then NwePremie = NwePremie + 1
                    Oude = NwePremie.ToString
                    ' Padding to three digits lets amounts below 1.00 keep a leading zero: 7
                    ' becomes "007" and then "0.07".
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    LA.Items.Add("Nieuwe premie " & ProcNwTx & "%: " & Oude)
                    SL(Rw, 3) = Oude
                    SL(Rw, 4) = DoubleToString(ProcNw)

                End If
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub ResWijz"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lines are handled by code in three cases. An 800–899 line right after a 700–799 line is left
    ''' alone, because its predecessor already handled it. A 700–899 line followed by an 800–899
    ''' line has both premiums scaled by the percentage ratio. Any other 700–899 line is
    ''' recalculated from its basis.
    ''' </summary>
    Sub PremWijz(Pw As Integer)
        Try
            If Val(SL(Pw, 4)) = Val(ProcOud) Then ' 9.2
                If Val(SL(Pw, 1)) >= 800 And Val(SL(Pw, 1)) < 900 And Val(SL(Pw - 1, 1)) >= 700 And Val(SL(Pw - 1, 1)) < 800 Then
                    Fase = 411
                    Oude = ""
                ElseIf Val(SL(Pw, 1)) >= 700 And Val(SL(Pw, 1)) < 900 And Val(SL(Pw + 1, 1)) >= 800 And Val(SL(Pw + 1, 1)) < 900 Then
                    Fase = 501
                    Oude = "Gevonden: Grondslag "
                    Oude = Oude & SL(Pw, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Pw, 3)
                    LA.Items.Add(Oude)

                    Fase = 503 ' Nieuwe premie:
                    ' The old premium is scaled by new over old percentage, and Int then drops,
                    ' rather than rounds, any fraction of a cent. Example: 40.00 at 4 going to 5
                    ' gives 50, then 5000, then "50.00". 12.35 gives 1543.75, then 1543, then
                    ' "15.43".
                    NwePremie = ProcNw / Val(SL(Pw, 4)) * Val(SL(Pw, 3))
                    NwePremie = Int(NwePremie * 100)
                    Oude = NwePremie.ToString
                    Fase = 505
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Fase = 507
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    SL(Pw, 3) = Oude
                    Fase = 511 ' Bijz 
                    ' The second line is only changed when both codes end in the same two digits,
                    ' e.g. 712 with 812. A pair like 712 with 815 is logged as skipped.
                    If Val(Microsoft.VisualBasic.Right(SL(Pw, 1), 2)) = Val(Microsoft.VisualBasic.Right(SL(Pw + 1, 1), 2)) Then
                        Oude = "BijzGrondslag "
                        Oude = Oude & LogiSal.GeneralFunctions.FormatNumber(Val(SL(Pw + 1, 2)), 2, False, False, False, 0) ' eventueel punt verwijderen 
                        Oude = Oude & ". Premie "
                        Oude = Oude & LogiSal.GeneralFunctions.FormatNumber(Val(SL(Pw + 1, 3)), 2, False, False, False, 0)
                        LA.Items.Add(Oude)

                        Fase = 515
                        Dim TekstBijz As String

                        Dim NwePremieBijz As Double

                        NwePremieBijz = ProcNw / Val(SL(Pw, 4)) * Val(SL(Pw + 1, 3))
                        NwePremieBijz = Int(NwePremieBijz * 100)
                        TekstBijz = NwePremieBijz.ToString
                        While Len(TekstBijz) < 3
                            TekstBijz = "0" & TekstBijz
                        End While
                        TekstBijz = Microsoft.VisualBasic.Left(TekstBijz, Len(TekstBijz) - 2) & "." & Microsoft.VisualBasic.Right(TekstBijz, 2)
                        Fase = 517
                        SL(Pw + 1, 3) = TekstBijz
                        ' Both percentages are rewritten after both premiums. When the scan then
                        ' reaches row Pw+1, its percentage no longer equals ProcOud (unless ProcNw
                        ' does), so it is logged as "ongelijk" instead of being skipped silently.
                        SL(Pw, 4) = DoubleToString(ProcNw)
                        SL(Pw + 1, 4) = DoubleToString(ProcNw)
                        LA.Items.Add("Nieuwe premies BIJZ " & ProcNwTx & "%: " & Oude & " en " & TekstBijz)
                    Else
                        SL(Pw, 4) = DoubleToString(ProcNw)
                        LA.Items.Add("BIJZ overgeslagen want andere inhouding")
                    End If

                ElseIf Val(SL(Pw, 1)) >= 700 And Val(SL(Pw, 1)) < 900 Then
                    Fase = 611
                    Oude = "Gevonden: Grondslag "
                    Oude = Oude & SL(Pw, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Pw, 3)
                    LA.Items.Add(Oude)
                    Fase = 615
                    ' This case matches ResWijz: cents from the basis, rounded half up. Example:
                    ' basis 1000.00 at 2.35 gives 2350, written as "23.50".
                    NwePremie = ProcNw * Val(SL(Pw, 2)) ' Premie per 10.000
                    NwePremie = Int(NwePremie)
                    Rest = (ProcNw * Val(SL(Pw, 2))) - NwePremie
                    If Rest >= 0.5 Then NwePremie = NwePremie + 1
                    Fase = 617
                    Oude = Replace(NwePremie.ToString, ",", ".")
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    Fase = 621
                    LA.Items.Add("Nieuwe premie " & ProcNwTx & "%: " & Oude)
                    SL(Pw, 3) = Oude
                    SL(Pw, 4) = DoubleToString(ProcNw)
                    Oude = ""
                Else
                    LA.Items.Add("Premie gevonden die geen werkgeversdeel is: niet aangepast.")
                End If

            Else
                LA.Items.Add("Percentage " & SL(Pw, 4) & " ongelijk. Wordt niet aangepast.")
            End If
            Fase = 699
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub PremWijz"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Employee-part lines (codes 200 to 399) are scaled like employer pairs. The total drop in
    ''' premium, old minus new, is gathered in BijzBet and subtracted from the amount in SL(3,5).
    ''' </summary>
    Sub EmpdeelWijz(Ew As Integer)
        Try
            Dim BijzBet, BijzBetNieuw As Double
            Dim TekstBijz As String
            If Val(SL(Ew, 4)) = ProcOud Then ' ja percentages kloppen
                BijzBet = 0
                ' An employer special line (800–899 after a 700–899 line) leaves at once, without
                ' a log line.
                If Val(SL(Ew, 1)) >= 800 And Val(SL(Ew, 1)) < 900 And Val(SL(Ew - 1, 1)) >= 700 And Val(SL(Ew - 1, 1)) < 900 Then    ' Bijz
                    Exit Sub
                ElseIf Val(SL(Ew, 1)) >= 200 And Val(SL(Ew, 1)) < 400 And Val(SL(Ew + 1, 1)) >= 300 And Val(SL(Ew + 1, 1)) < 400 Then
                    Oude = "Gevonden: Grondslag "
                    Oude = Oude & SL(Ew, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Ew, 3)
                    ' BijzBet starts as the sum of the old premiums. The new ones are subtracted
                    ' once they are formatted, so it ends as the saving: old 10.00 and 5.00, new
                    ' 8.00 and 4.00, gives 3.
                    BijzBet = BijzBet + Val(SL(Ew, 3))
                    LA.Items.Add(Oude)

                    Oude = "BijzGrondslag "
                    Oude = Oude & SL(Ew + 1, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Ew + 1, 3)
                    BijzBet = BijzBet + Val(SL(Ew + 1, 3))

                    LA.Items.Add(Oude)
                    NwePremie = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew, 3))
                    NwePremie = Int(NwePremie * 100)
                    Oude = NwePremie.ToString
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    SL(Ew, 3) = Oude
                    BijzBet = BijzBet - Val(Oude)
                    BijzBetNieuw = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew + 1, 3))
                    BijzBetNieuw = Int(BijzBetNieuw * 100)
                    TekstBijz = BijzBetNieuw.ToString
                    While Len(TekstBijz) < 3
                        TekstBijz = "0" & TekstBijz
                    End While
                    TekstBijz = Microsoft.VisualBasic.Left(TekstBijz, Len(TekstBijz) - 2) & "." & Microsoft.VisualBasic.Right(TekstBijz, 2)
                    SL(Ew + 1, 3) = TekstBijz
                    BijzBet = BijzBet - Val(TekstBijz)

                    ' Str puts a space before non-negative values, so 9.2 is stored as " 9.2"; Val
                    ' ignores that space when the column is read again.
                    SL(Ew, 4) = Str(ProcNw)  ' 9.2 
                    SL(Ew + 1, 4) = Str(ProcNw)
                    LA.Items.Add("Nieuwe premies " & ProcNwTx & "%: " & Oude & " en " & TekstBijz)
                    Getal = Math.Round(Getal, 2)

                    ' SL(3,5) drops by the saving and is stored as text with two decimals: 1500.00
                    ' minus 3 gives 149700 cents, written as "1497.00".
                    Getal = (Val(SL(3, 5)) - BijzBet) * 100

                    Oude = Getal.ToString
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    SL(3, 5) = Oude
                    Exit Sub
                ElseIf Val(SL(Ew, 1)) >= 200 And Val(SL(Ew, 1)) < 400 Then
                    Oude = "Gevonden: Grondslag "
                    Oude = Oude & SL(Ew, 2)
                    Oude = Oude & ". Premie "
                    Oude = Oude & SL(Ew, 3)
                    BijzBet = BijzBet + Val(SL(Ew, 3))
                    LA.Items.Add(Oude)
                    NwePremie = ProcNw / Val(SL(Ew, 4)) * Val(SL(Ew, 3))
                    NwePremie = Int(NwePremie * 100)
                    Oude = NwePremie.ToString
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    BijzBet = BijzBet - Val(Oude)
                    LA.Items.Add("Emp Nieuwe premie " & ProcNwTx & "%: " & Oude)
                    SL(Ew, 3) = Oude
                    SL(Ew, 4) = Str(ProcNw) '9.2
                    Getal = Math.Round(Getal, 2)

                    Getal = (Val(SL(3, 5)) - BijzBet) * 100

                    Oude = Getal.ToString
                    While Len(Oude) < 3
                        Oude = "0" & Oude
                    End While
                    Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 2) & "." & Microsoft.VisualBasic.Right(Oude, 2)
                    SL(3, 5) = Oude
                Else
                    LA.Items.Add("Premie gevonden die geen werkgeversdeel is: niet aangepast.")

                End If
            Else
                LA.Items.Add("Percentage " & SL(Ew, 4) & " ongelijk. Wordt niet aangepast.")
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub EmpdeelWijz"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' With Keuze 0, the period number in SL(1,2) must lie in Pvan to Ptm, both ends included; Pvan
    ''' 3 and Ptm 5 accept "4". Otherwise the slip date in SL(1,3) is compared with DDvan and DDtm
    ''' in minutes.
    ''' </summary>
    Sub GrensCheck()
        Try
            'JA = 0 betekent niet in de horde gevallen
            JA = 0
            'vanaf keuze van uitbetaaldatum en periode (radiobuttons)
            If Keuze = 0 Then
                If Val(SL(1, 2)) >= Pvan And Val(SL(1, 2)) <= Ptm Then JA = 1
            Else
                JA = 1
                'de datums uit de slip worden vergeleken of de vanaf uit de keuze er vroeger of later is
                Getal = DateDiff("n", CDatum(SL(1, 3), "00/00/0000"), DDvan)
                If Getal > 0 Then
                    JA = 0
                End If
                Getal = DateDiff("n", DDtm, CDatum(SL(1, 3), "00/00/0000"))
                If Getal > 0 Then
                    JA = 0
                End If
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm5Log - Sub GrensCheck"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The button only becomes visible once WijzDoen has finished, so this exit is not offered in
    ''' the middle of a run.
    ''' </summary>
    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        QuitApplication() ' sluiten agv sluit button
    End Sub
End Class
