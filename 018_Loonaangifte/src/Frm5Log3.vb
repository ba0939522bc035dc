Imports LogiSal
Imports LogiSal.GeneralFunctions

Partial Public Class Frm5Log3
    Dim Act2Gedaan As Boolean               'Geeft aan of actie 2 == T1009 verworking is uitgevoerd
    Dim myStreamWriter As System.IO.StreamWriter
    Dim Conditie1512 As Boolean             'True als werknemer een vervangingsloon krijgt
    Dim Conditie1513 As Boolean             'True als tewerkstelling duurt korter dan 6 maanden
    Dim Conditie1514 As Boolean             'True als er onbetaald verlof is, of veel zondagen
    Dim Conditie1704 As Boolean             'True als Jaloc een ongeluks- of ziektedoel is
    Dim CdAardArbVerh As String             'Cd 0026 Aard arbeidsverhouding
    Dim LbTab As String                     'Tabs ter opmaak van de xml-uitvoer
    Dim IVIDatumEinde As Boolean            'True als de overschrijving van de IVI-einddatum moet plaatsvinden
    Dim ToonHelp As Boolean                 'True als op dit formulier de helpfile moet worden getoond

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmLog3_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    End Sub
    ''' <summary>
    ''' Builds the whole return in one pass. It works out TotGen, opens the temporary output file
    ''' and writes the header. Outside a year correction it then writes the employees, the
    ''' withdrawals and the closing period tags, and it always follows with the correction data and
    ''' the final closing tags. It closes the file, writes the correction summary for a year
    ''' correction, and stores the output path in AangifteZien. Fase is updated before each step, so
    ''' an exception is caught with the latest value still set.
    ''' </summary>
    Public Sub Log3Actief()
        Dim StuurVanafRegel As Boolean
        Try
        Fase = 2                                    'Start Form. laden - crash hier als er geen transmissiefile gemaakt kan worden
        If Not LaSerie Then                     'Bij aangifte opstellen in xml-format meldingen/tekst uitgeschakeld
            LTe = "Aangifte in XML samenstellen"
            LL.Items.Add(LTe)
            LTe = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            LL.Items.Add(LTe)

            Fase = 4
            PB1.Minimum = 0
            ' Value starts at 1 and the employee loop adds at most one per employee, capped at
            ' Maximum, so 10 employees end at 11 of a maximum of 13.
            PB1.Maximum = EmpLaatste + 3
            PB1.Value = 1

            Refresh()
        End If

        Fase = 5
        ' A normal return starts from TotTeBet(1, AangifteTijdvak) and adds each earlier period's
        ' CorrSaldo whose TeKorrigerenTV is above zero. For example, 1000 plus CorrSaldo(0) = 50
        ' (flagged) plus CorrSaldo(1) = -20 (not flagged) gives 1050.
        If Not JaarCorr Then
            TotGen = TotTeBet(1, AangifteTijdvak)
            For i As Integer = 0 To AangifteTijdvak - 1
                If CorrSaldo(i) <> 0 And TeKorrigerenTV(i) > 0 Then
                    TotGen = TotGen + CorrSaldo(i)
                End If
            Next
        Else
            ' A year correction starts from zero and, unlike the branch above, also includes the
            ' current period AangifteTijdvak itself.
            Fase = 6
            TotGen = 0
            For i As Integer = 0 To AangifteTijdvak
                If CorrSaldo(i) <> 0 And TeKorrigerenTV(i) > 0 Then
                    TotGen = TotGen + CorrSaldo(i)
                End If
            Next
        End If

        Fase = 104                                  'Open uitvoer-file
        ' CreateText overwrites any earlier tempxml.tmp in this folder; the same path is handed on
        ' through AangifteZien at the end.
        ErBnaam = Pad & WgNr & "\tempxml.tmp"
        myStreamWriter = IO.File.CreateText(ErBnaam)

        Fase = 110                                  'Aangifte specifieke XML-kop
        Call XmlKop()

        If Not JaarCorr Then
            Fase = 200

            For EmpT = 1 To EmpLaatste
                ' Only the first four characters go into EmpNr, which is set before LeesEmpStam
                ' because that call takes no arguments; the array lookups below convert the whole
                ' entry instead.
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                Fase = 202
                LeesEmpStam()
                Fase = 204
                StuurVanafRegel = False
                '============================== Is deze werknemer al 0 ?
                'Kijken of deze medewerker voorkomt in het te bespreken TV
                'We doen de uitmeting als volgt:

                'Is deze medewerker in de gegeven periode uitgekleed, en of er een aangifteperiode was.
                'Als er geen aangifte was, of als de aangifteperiode niet binnen de uitkleedperiode werkneemmers valt, M'

                Fase = 210
                ' First rule: a nonzero amount at index 1 in LnLbPh, LnSV or Reisk for this
                ' employee and period is enough to report them.
                If LnLbPh(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                    StuurVanafRegel = True
                End If
                If LnSV(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                    StuurVanafRegel = True
                End If
                If Reisk(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                    StuurVanafRegel = True
                End If


                Fase = 206
                Dim InTijdvak As Boolean = False
                ' Second rule: report when the date in Emp(14), or a valid date in Emp(19), falls
                ' inside DatAanvTv to DatEindTv, both ends included. With a period of 1-3 to 31-3,
                ' an Emp(14) of 15-3 qualifies.
                If StuurVanafRegel = False Then
                    Fase = 207
                    If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then
                        InTijdvak = True
                    End If

                    Fase = 208
                    If IsDatum(Emp(19)) = True Then
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then
                            InTijdvak = True
                        End If
                    End If
                    Fase = 209
                    If InTijdvak = True Then
                        StuurVanafRegel = True
                        InTijdvak = False
                    End If
                End If
                Fase = 220
                ' Third rule: treat Emp(14) to Emp(19) as a range and report if it overlaps the
                ' period. An empty Emp(19) leaves the range open. With a March period, Emp(14) =
                ' 1-1 and no Emp(19) is reported; Emp(19) = 28-2 is not.
                If StuurVanafRegel = False Then
                    Fase = 220
                    InTijdvak = True
                    Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                    If Getal > 0 Then
                        InTijdvak = False
                    End If

                    Fase = 230
                    If InTijdvak = True Then
                        If IsDatum(Emp(19)) = True Then
                            Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                            If Getal < 0 Then
                                InTijdvak = False
                            End If
                        End If
                    End If
                    Fase = 240
                    If InTijdvak = True Then
                        StuurVanafRegel = True
                    End If
                End If


                Fase = 208
                If PB1.Value < PB1.Maximum Then PB1.Value = PB1.Value + 1       'Op.tellen z'n beetje
                Fase = 210
                If StuurVanafRegel = True Then
                    If Not LaSerie Then
                        LTe = EmpDex(EmpT) & " Wordt aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)
                        Refresh()
                    End If

                    ' EN and LaInkVerhInit are set up before LaNominatief writes this employee.
                    EN = ConvertToInt32(EmpDex(EmpT))
                    LaInkVerhInit(AangifteTijdvak)

                    Call LaNominatief(AangifteTijdvak)
                Else                        'Toch niet wegschrijven
                    If Not LaSerie Then
                        LTe = EmpDex(EmpT) & " Wordt niet aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)
                    End If
                End If
                Refresh()
                ' Keeps the last log line in view. With LaSerie set, the list may be empty, and
                ' the index then becomes -1, which clears the selection.
                LL.SelectedIndex = LL.Items.Count - 1
            Next EmpT

            Fase = 300
            ' Withdrawals are skipped when JopBel is set; in that case only the period element is
            ' closed.
            If Not JopBel Then
                '==================================== Intrekking, neem alle intrekkingen voor de aangifte-periode mee.
                If IntrekTeller(AangifteTijdvak) > 0 Then

                    ' Entry k is processed only if no earlier entry, from k-1 down to index 0, has
                    ' the same numeric IntrekN and the same IntrekS and IntrekP. Two identical
                    ' entries 1 and 2 therefore give one withdrawal. Fout is reset for every k.
                    For k As Integer = 1 To IntrekTeller(AangifteTijdvak)
                        Fout = 0
                        For l As Integer = k - 1 To 0 Step -1
                            'Eerst kijken op er meer dan een intrekking binnen deze periode van bv eenzelfde werkgevesrheffing is
                            'Als ja de eerste nemen de rest negeren
                            If Val(IntrekN(AangifteTijdvak, k)) = Val(IntrekN(AangifteTijdvak, l)) And
                            IntrekS(AangifteTijdvak, k) = IntrekS(AangifteTijdvak, l) And
                            IntrekP(AangifteTijdvak, k) = IntrekP(AangifteTijdvak, l) Then
                                Fout = 1

                            End If

                        Next
                        If Fout = 0 Then
                            LTe = "Intrekking " & IntrekP(AangifteTijdvak, k)
                            LL.Items.Add(LTe)

                            DoeIntrekking(IntrekN(AangifteTijdvak, k), IntrekS(AangifteTijdvak, k), IntrekP(AangifteTijdvak, k))

                        End If

                        Fase = 1165
                    Next
                    Fase = 1167

                End If
                X = vbTab & vbTab & vbTab
                ' The closing element depends on the count: no withdrawals closes
                ' VolledigeAangifte, any withdrawal closes AanvullendeAangifte.
                If IntrekTeller(AangifteTijdvak) = 0 Then X = X & "</VolledigeAangifte>" Else X = X & "</AanvullendeAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            '==================================== Aangifteperiode afsluiten

            X = vbTab & vbTab
            ' The closing tags go from three tabs down to none, one level per element, so they
            ' must stay in this order.
            If JopBel Then X = X & "</TijdvakCorrectie>" Else X = X & "</TijdvakAangifte>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        End If

        '============================================= Correctie-gegevens
        '======= De code hieronder is van ongetoetste waarde het is aanvullend op de aangifte
        '======= Dat zou volgens mij betekenen dat deze code bij normale aangiftes nooit optreedt.
        Fase = 310
        ' Runs for normal returns and year corrections alike. In a year correction the employee
        ' block above is skipped, so only the correction data lies between the header and the
        ' closing tags.
        Call XmlCorr()

        X = vbTab
        X = X & "</AdministratieveEenheid>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        If JopBel Then X = "</Jaarloonopgaaf>" Else X = "</Loonaangifte>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 400
        ' The file is flushed and closed before its path is stored for display.
        myStreamWriter.Flush()
        myStreamWriter.Close()                                  'LA-file Weg-schrijven

        Fase = 500                                              'Correcties wegschrijven
        ' Writes one line for each nonzero CorrSaldo in indexes 0 to 12, numbered from 1, without
        ' checking TeKorrigerenTV. A CorrSaldo(2) of -15 gives "Tijdvak 3 = " followed by -15 as
        ' formatted by DoubleToString.
        If JaarCorr = True Then
            Oude = "TEMPCORR" & XmlAangTijdvakCorr & ".TMP"
            ErBnaam = Pad & WgNr & "\" & Oude
            Dim corrWriter As System.IO.StreamWriter = IO.File.CreateText(ErBnaam)
            For i As Integer = 0 To 12
                If CorrSaldo(i) <> 0 Then
                    corrWriter.WriteLine("Tijdvak " & DoubleToString(i + 1) & " = " & DoubleToString(CorrSaldo(i)))
                End If
            Next i
            corrWriter.Flush()
            corrWriter.Close()
        End If

        Fase = 510
        Fase = 511
        AangifteZien = Pad & WgNr & "\tempxml.tmp"

        Exit Sub
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - SubLog3Actief"
            Try
                If myStreamWriter IsNot Nothing Then myStreamWriter.Close()
            Catch
            End Try
        ErPres()
        End Try
    End Sub

    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Fase and ErBnaam are reset first, so ErPres does not see values left by an earlier step.
        Fase = 0 : ErBnaam = ""
        Try
            ' KeyPreview on the form lets this handler see keys before the focused control. Enter
            ' is turned into Tab so that it moves to the next field, and SuppressKeyPress stops
            ' the Enter itself reaching the control.
            If e.KeyCode = Keys.Enter Then                                      'True als de invoer een pf3 
                SendKeys.Send("{TAB}")                                          'Stuur tab vooruit als return-toets is ingedrukt 
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.salarishulp.example/html/helpdesk/Loonaangifte.htm")
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_KeyDown"
        ErPres()
        End Try
    End Sub

End Class
