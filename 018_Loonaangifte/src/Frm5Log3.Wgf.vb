#Region "Imports"
Option Explicit On
Imports System.IO
Imports C1.C1Report
Imports C1.C1Zip
Imports LogiSal.GeneralFunctions
Imports LHCryptor
#End Region

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

#Region "DataMembers"
#End Region

    ''' <summary>
    ''' Writes one fixed Wgf block for trainees: risk group from SRcodeWG, wage base from slot 1 of
    ''' GrWgf, and a premium that is always 0.
    ''' </summary>
    Sub WgfStagiaire()
        Try
            ' Five tabs indent the Wgf element; its child elements get six tabs.
            X = vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<Wgf>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' Only one leading zero is dropped from the last two characters: a code ending in "05"
            ' gives "5", and one ending in "12" stays "12".
            Oude = Microsoft.VisualBasic.Right(SRcodeWG, 2)
            If Microsoft.VisualBasic.Left(Oude, 1) = "0" Then Oude = Microsoft.VisualBasic.Right(Oude, 1)
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<RisGrp>" + Oude + "</RisGrp>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Oude = "0"
            ' A zero or negative base in slot 1 is written as "0"; a positive base goes through
            ' Afkap with 0 as its second argument before conversion.
            If GrWgf(1, 0, AangifteTijdvak, 1) > 0 Then Oude = DoubleToString(Afkap(GrWgf(1, 0, AangifteTijdvak, 1), 0))
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<PrLnWgf>" + Oude + "</PrLnWgf>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<PrWgf>0</PrWgf>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "</Wgf>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ' Names the failing routine for ErPres; any exception ends the section where it
            ' stopped, with no closing tag written.
            ErModule = "LA(dn) - FrmLog3 - Sub WgfStagiaire"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the sector/risk slots 1 to WgfSrTeller and writes at most one Wgf block per slot,
    ''' checking sector and risk group codes and flagging duplicates.
    ''' </summary>
    Sub WgfRubriek() 'is samengevoegd met de vorige wet gelijk
        Try
            Dim Jj, J, M, Jw As Integer, Teller As Integer
            ' Geweest marks risk groups 1 to 9 already written in this call; BlokGeschreven turns
            ' True after the first block is written.
            Dim ExitLoop, Geweest(10), BlokGeschreven As Boolean
            Fase = 100
            BlokGeschreven = False
            ' Each slot is written if any of the branches below, or the employee scan, sets
            ' ExitLoop.
            For Teller = 1 To WgfSrTeller 'ter bepaling of er riscogroep in de loonstaat zijn
                ExitLoop = False
                ' Int drops the fraction, so a base of 0.4 with a premium of 0.7 does not count as
                ' non-zero here.
                If Int(GrWgf(1, 0, AangifteTijdvak, Teller)) <> 0 Or Int(PrWgf(1, 0, AangifteTijdvak, Teller)) <> 0 Then
                    ExitLoop = True
                ElseIf Teller = 4 Then
                    If Int(GrWgf(1, 0, AangifteTijdvak, 1)) = 0 And Int(PrWgf(1, 0, AangifteTijdvak, 1)) = 0 And Int(GrWgf(1, 0, AangifteTijdvak, 2)) = 0 And Int(PrWgf(1, 0, AangifteTijdvak, 2)) = 0 And Int(GrWgf(1, 0, AangifteTijdvak, 3)) = 0 And Int(PrWgf(1, 0, AangifteTijdvak, 3)) = 0 Then ExitLoop = True
                ElseIf sectRisCode(Teller + 1) <> "" And Val(Microsoft.VisualBasic.Right(sectRisCode(Teller), 2)) <> Val(Microsoft.VisualBasic.Right(sectRisCode(Teller + 1), 2)) And Val(Microsoft.VisualBasic.Right(sectRisCode(Teller), 2)) <> Val(Microsoft.VisualBasic.Right(sectRisCode(Teller + 1), 2)) And PrWgf(1, 0, AangifteTijdvak, Teller + 1) = 0 Then
                    ExitLoop = True
                    ' A slot whose risk group matches that of the slot before it is not written by
                    ' this branch.
                    If Teller > 1 And Val(Microsoft.VisualBasic.Right(sectRisCode(Teller), 2)) = Val(Microsoft.VisualBasic.Right(sectRisCode(Teller - 1), 2)) Then ExitLoop = False
                ElseIf WgfSrTeller = 1 Then
                    ExitLoop = True
                End If
                ' Only until the first block is written: any employee in EmpDex whose DivCod
                ' characters 5 to 7 are not "NNN", or whose premiums in positions 0 to 4 sum to
                ' non-zero, forces the slot out.
                If Not ExitLoop And Not BlokGeschreven Then
                    For M = 1 To EmpLaatste 'voor niks bestaande risicogroep voordat deze een tranche heeft
                        Jw = ConvertToInt32(EmpDex(M))
                        Getal = PrWgf(1, Jw, GTV, 0) + PrWgf(1, Jw, GTV, 1) + PrWgf(1, Jw, GTV, 2) + PrWgf(1, Jw, GTV, 3) + PrWgf(1, Jw, GTV, 4)
                        If Microsoft.VisualBasic.Mid(DivCod(1, Jw, GTV), 5, 3) <> "NNN" Or Getal <> 0 Then ExitLoop = True : Exit For
                    Next M
                End If
                If ExitLoop Then
                    BlokGeschreven = True
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X + "<Wgf>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Oude = DoubleToString(Val(Microsoft.VisualBasic.Left(sectRisCode(Teller), 3)))
                    ' A sector code of "000" is fatal, but the block is still written.
                    If Oude = "0" Then
                        LTe = "FATAAL: SECTORCODE=000."
                        If Not LaSerie Then
                            LL.Items.Add(LTe)
                        End If
                        FataalFout = True
                        ' Pft counts every fatal error, while PrFouten keeps only the first 20.
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = LTe
                    End If
                    ' For a code "05402", J becomes 54 and the risk group "2".
                    J = ConvertToInt32(Microsoft.VisualBasic.Left(sectRisCode(Teller), 3))
                    Oude = DoubleToString(Val(Microsoft.VisualBasic.Right(sectRisCode(Teller), 2)))
                    Fout = 0
                    ' Sectors outside this list are not checked; their risk group is always
                    ' written as "1".
                    If J <> 1 And J <> 3 And J <> 9 And J <> 33 And J <> 52 And J <> 54 And J <> 56 And J <> 64 And J <> 67 Then
                        Oude = "1"
                    ElseIf J = 1 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 3 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 9 And Val(Oude) <> 3 Then
                        Fout = J
                    ElseIf J = 33 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 52 And (Val(Oude) < 7 Or Val(Oude) > 11) Then
                        Fout = J
                    ElseIf J = 54 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 56 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 64 And Val(Oude) > 2 Then
                        Fout = J
                    ElseIf J = 67 And Val(Oude) > 2 Then
                        Fout = J
                    End If
                    If Fout > 0 Then
                        LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " + IntegerToString(J)
                        If Not LaSerie Then
                            LL.Items.Add(LTe)
                        End If
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = LTe
                    End If
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X + "<RisGrp>" + Oude + "</RisGrp>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Fase = 637
                    ' Duplicate checking covers risk groups 1 to 9 only; 0 or 10 and above are
                    ' never flagged.
                    Jj = ConvertToInt32(Oude)
                    If Jj > 0 And Jj < 10 Then
                        If Geweest(Jj) Then
                            LTe = "FATAAL: DEZELFDE RISICOGROEP 2 X GEBRUIKT. Zie de help. " + Oude
                            ToonHelp = True
                            If Not LaSerie Then
                                LL.Items.Add(LTe)
                            End If
                            FataalFout = True
                            Pft += 1
                            If Pft <= 20 Then PrFouten(Pft) = LTe
                        End If
                        Geweest(Jj) = True
                    End If
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    ' Base and premium of slot Teller go through Afkap with 0 as its second
                    ' argument, just as in WgfStagiaire.
                    X = X + "<PrLnWgf>" + DoubleToString(Afkap(GrWgf(1, 0, AangifteTijdvak, Teller), 0)) + "</PrLnWgf>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X + "<PrWgf>" + DoubleToString(Afkap(PrWgf(1, 0, AangifteTijdvak, Teller), 0)) + "</PrWgf>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X + "</Wgf>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            Next Teller
        Catch ex As Exception
            ' Names the failing routine for ErPres; a failure stops the loop, so later slots are
            ' not written.
            ErModule = "LA(dn) - FrmLog3 - Sub Wgfrubriek"
            ErPres()
        End Try
    End Sub

End Class
