Imports LogiSal.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Dim Xreeks As Integer
            Dim XlhNr As Integer
            ' Only the first character of WG(21) is read, and Val turns an empty or non-digit
            ' character into 0. When it is 0, the period code is AangifteTijdvak + 1, padded to
            ' two digits (AangifteTijdvak 4 gives "05"). Otherwise 40 is added and there is no
            ' padding (AangifteTijdvak 4 gives "45").
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                Oude = IntegerToString(AangifteTijdvak + 1)
                If Len(Oude) = 1 Then
                    Oude = "0" & Oude
                End If
            Else
                Xreeks = AangifteTijdvak + 1
                Xreeks = Xreeks + 40
                Oude = IntegerToString(Xreeks)
            End If

            Fase = 3
            ' The duplicate check runs only when JaarCorr is False. When JaarCorr is True, control
            ' goes straight on to Frm3Log2.
            If JaarCorr = False Then
                ' Records are scanned from index 1 up to XLHlaatste, so index 0 is never examined.
                ' If XLHlaatste is below 1, the loop does not run at all.
                For XlhNr = 1 To XLHlaatste
                    Xreeks = ConvertToInt32(Mid(XLHs(XlhNr), 22, 2))
                    ' Characters 21–22 of each record are compared with Oude numerically, so "05"
                    ' and "5" count as equal. Oude is reused for the message text on a match, and
                    ' the loop or the Sub is left after the answer, so no later records are
                    ' compared.
                    If Val(Mid(XLHs(XlhNr), 21, 2)) = Val(Oude) Then
                        Oude = "Voor dit tijdvak is reeds een aangifte ingediend."
                        Oude += Chr(13)
                        Oude += "U kunt de aangifte WEL (nog een keer) indienen als dat binnen de indientermijn van 1 maand"
                        Oude += Chr(13)
                        Oude += "na afloop van het tijdvak gebeurt. Is de indientermijn verlopen dan kunt u dit tijdvak "
                        Oude += Chr(13)
                        Oude += "corrigeren door dit tijdvak mee te nemen bij het volgende tijdvak. "
                        Oude += Chr(13)
                        Oude += "LogiSal kijkt bij elke aangifte of er correcties meegenomen dienen te worden op verschenen tijdvakken."
                        Oude += Chr(13)
                        Oude += "Dus het meenemen van correcties gaat automatisch."
                        Oude += Chr(13)
                        Oude += "Wilt u doorgaan?"
                        MessKop = "Controle op tijdvak"
                        MessBody = Oude
                        ' Yes leaves the loop and goes on to Frm3Log2 below. No closes the form and
                        ' leaves the Sub before Frm3Log2 can be shown.
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = DialogResult.Yes Then
                            Exit For
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                Next
            End If

            ' This is reached whenever the loop ends without the No branch's Exit Sub, including
            ' after a Yes answer.
            Frm3Log2.Show()
            Me.Close()
        Catch ex As Exception
            ' Any exception is reported by setting ErModule to this label and then calling ErPres.
            ErModule = "LA(dn) - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the table code in Oude and sets VasteLbTab to tell callers whether it is one of the
    ''' fixed codes (True) or a composed code (False). The checks run in order and the first match
    ''' wins, so Emp(72) = 1 gives "220" whatever Emp(71) holds.
    ''' </summary>
    Public Sub LbTabZoeken()
        Try
            ' Oude keeps "999" only if an exception occurs before the final assignment.
            Oude = "999"
            Fase = 41
            VasteLbTab = True
            If Val(Emp(72)) = 1 Then
                Oude2 = "220"
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "220"
            ElseIf Val(Emp(75)) = 1 Then
                Oude2 = "210"
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "221"
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "221"
            ElseIf Emp(71) = "6" Then
                Oude2 = "226"
            ElseIf Emp(71) = "5" Then
                Oude2 = "228"
            ElseIf Emp(71) = "9" Then
                Oude2 = "227"
            ElseIf Emp(71) = "12" Then
                Oude2 = "226"
            ElseIf Emp(71) = "11" Then
                Oude2 = "227"
            ElseIf Mid(Emp(58), 12, 1) = "1" Then
                Oude2 = "940"
            ElseIf Mid(Emp(58), 15, 1) = "1" Then
                Oude2 = "950"
            ElseIf Val(Emp(56)) = 2 Then
                Oude2 = "999"
            Else
                ' The composed code has three characters: the first from Emp(71), the second from
                ' Emp(68), and the third from Emp(90), or from Emp(77) when Emp(90) is none of
                ' 1–4. For example, Emp(71) "2", Emp(68) "0" and Emp(90) "3" give "5" & "1" & "1"
                ' = "511".
                VasteLbTab = False
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    Oude2 = "5"
                ElseIf Emp(71) = "3" Then
                    Oude2 = "6"
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If

                If Val(Emp(68)) = 0 Then
                    Oude2 = Oude2 & "1"
                Else
                    Oude2 = Oude2 & "2"
                End If

                If Val(Emp(90)) = 1 Then
                    Oude = "3"
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "4"
                ElseIf Val(Emp(90)) = 3 Then
                    Oude = "1"
                ElseIf Val(Emp(90)) = 4 Then
                    Oude = "5"
                ElseIf Val(Emp(77)) = 1 Then
                    Oude = "1"
                Else
                    Oude = "2"
                End If
                Oude2 = Oude2 & Oude
            End If

            ' Callers read the result from Oude, not from Oude2.
            Oude = Oude2

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubLbTabZoeken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets every payroll accumulator and withdrawal list to zero or empty before a new return is
    ''' built. The arrays must be at least as large as the loop bounds. Otherwise an exception is
    ''' raised, the arrays not yet reached are left as they were, and the failure goes to ErPres.
    ''' </summary>
    Sub TellerNul()
        Try
            Dim Xjj As Integer
            Dim Xmm As Integer
            Dim Xwg As Integer
            Dim Xvs As Integer

            Fase = 4
            ' The bounds are 0–1 for the first index, 0–9999 for the second and 0–12 for the
            ' third. That is 2 × 10000 × 13 = 260,000 passes, each clearing all the three-index
            ' arrays.
            For Xjj = 0 To 1
                For Xmm = 0 To 9999
                    For Xwg = 0 To 12
                        LnLbPh(Xjj, Xmm, Xwg) = 0
                        LnSV(Xjj, Xmm, Xwg) = 0
                        LnTabBB(Xjj, Xmm, Xwg) = 0
                        VakBsl(Xjj, Xmm, Xwg) = 0
                        OpgRchtVakbsl(Xjj, Xmm, Xwg) = 0
                        ExtrSal(Xjj, Xmm, Xwg) = 0
                        VerstrAanv(Xjj, Xmm, Xwg) = 0
                        OpgRchtExtrSal(Xjj, Xmm, Xwg) = 0
                        LnInGld(Xjj, Xmm, Xwg) = 0
                        WrdLn(Xjj, Xmm, Xwg) = 0
                        LnOwrk(Xjj, Xmm, Xwg) = 0
                        IngLbPh(Xjj, Xmm, Xwg) = 0
                        PrWAOAof(Xjj, Xmm, Xwg) = 0
                        PrWgaWhk(Xjj, Xmm, Xwg) = 0
                        PrAwf(Xjj, Xmm, Xwg) = 0
                        GrWAOAof(Xjj, Xmm, Xwg) = 0
                        GrPMA(Xjj, Xmm, Xwg) = 0
                        GrWgaWhk(Xjj, Xmm, Xwg) = 0
                        GrAwf(Xjj, Xmm, Xwg) = 0
                        ' PrWgf and GrWgf have a fourth index, 0–4, which is cleared inside each
                        ' pass.
                        For Xvs = 0 To 4
                            PrWgf(Xjj, Xmm, Xwg, Xvs) = 0
                            GrWgf(Xjj, Xmm, Xwg, Xvs) = 0
                        Next
                        PrUFO(Xjj, Xmm, Xwg) = 0
                        GrUFO(Xjj, Xmm, Xwg) = 0
                        BijdrZvw(Xjj, Xmm, Xwg) = 0
                        GrBijdrZvw(Xjj, Xmm, Xwg) = 0
                        WghZvw(Xjj, Xmm, Xwg) = 0
                        LvLpReg(Xjj, Xmm, Xwg) = 0
                        LvLpRegToeg(Xjj, Xmm, Xwg) = 0
                        PrGebrAut(Xjj, Xmm, Xwg) = 0
                        Reisk(Xjj, Xmm, Xwg) = 0
                        VerrArbKrt(Xjj, Xmm, Xwg) = 0
                        AantVerlU(Xjj, Xmm, Xwg) = 0
                        CtrctLn(Xjj, Xmm, Xwg) = 0
                        AantCtrctUrenPWk(Xjj, Xmm, Xwg) = 0
                        BedrRntKstvPersl(Xjj, Xmm, Xwg) = 0

                    Next
                Next
            Next

            Fase = 6
            For Xjj = 0 To 1
                For Xmm = 0 To 12
                    EHVUT(Xjj, Xmm) = 0
                    EHwerk(Xjj, Xmm) = 0
                    EHPublUitk(Xjj, Xmm) = 0
                    EHGebrAuto(Xjj, Xmm) = 0
                    AVZeev(Xjj, Xmm) = 0
                    VrlAVSO(Xjj, Xmm) = 0
                Next
            Next

            ' The Intrek text arrays are set to empty strings over 0–13 by 0–100, and each row's
            ' IntrekTeller is reset to 0.
            For Xjj = 0 To 13
                For Xmm = 0 To 100
                    IntrekP(Xjj, Xmm) = ""
                    IntrekS(Xjj, Xmm) = ""
                    IntrekN(Xjj, Xmm) = ""
                Next
                IntrekTeller(Xjj) = 0
            Next


        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubTellerNul"
            ErPres()
        End Try
    End Sub

End Class
