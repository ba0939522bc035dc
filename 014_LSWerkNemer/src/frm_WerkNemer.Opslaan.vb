Imports System.Drawing.Printing
Imports System.IO
Imports C1.C1Report
Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Commands/functions"

#End Region
#Region "Subroutines"
    ''' <summary>
    ''' Sums a schedule held in Emp(86) as up to seven 4-character fields of hours times 100, counts
    ''' the days with hours above zero, and, where these differ from the days in Emp(92) or the
    ''' hours in Emp(93), pushes the computed values into the two number boxes and sets Fout to 1.
    ''' </summary>
    Private Sub RoosterCheck()
        Dim Uren As Double = 0
        Dim Dgn As Integer = 0
        Dim h1 As Double

        Try
            ErBnaam = ""
            Fase = 0
            Fase = 1
            ' An empty schedule leaves everything untouched; a value of 1 to 3 characters makes
            ' Substring throw, so it ends in the Catch.
            If Emp(86).Length = 0 Then Return
            ' Example: "0800" gives 800 / 100 = 8 hours for the first day.
            Uren = Val(Emp(86).Substring(0, 4)) / 100
            If Uren > 0 Then Dgn += 1
            If Emp(86).Length >= 8 Then
                h1 = Val(Emp(86).Substring(4, 4)) / 100
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            If Emp(86).Length >= 12 Then
                h1 = Val(Emp(86).Substring(8, 4)) / 100
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            If Emp(86).Length >= 16 Then
                h1 = Val(Emp(86).Substring(12, 4)) / 100
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            If Emp(86).Length >= 20 Then
                h1 = Val(Emp(86).Substring(16, 4)) / 100
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            If Emp(86).Length >= 24 Then
                h1 = Val(Emp(86).Substring(20, 4)) / 100
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            If Emp(86).Length >= 28 Then
                h1 = Val(Emp(86).Substring(24, 4)) / 100       'Sunday
                Uren += h1
                If h1 > 0 Then Dgn += 1
            End If
            Uren = Math.Round(Uren, 2)
            ' The day count is capped at 5 but the hours are not: seven days of "0400" give Uren
            ' 28 and Dgn 5.
            If Dgn > 5 Then Dgn = 5
            ' An all-zero schedule skips the comparison, so Fout keeps whatever value it had
            ' before.
            If Uren > 0 Or Dgn > 0 Then
                Fase = 2
                Fout = 0
                If Dgn <> Val(Emp(92)) Then
                    lgs_LoonDagenWeek.AddValue(Dgn.ToString)
                    Fout = 1
                End If
                If Uren <> Val(Emp(93)) Then
                    lgs_UrenWeek.AddValue(Uren.ToString)
                    Fout = 1
                End If
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - RoosterCheck"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the employee when option 4 is "0", when a new employee is flagged for saving, or when
    ''' the user confirms the changes; after a write the Ori copies are synced, so the next call
    ''' sees nothing changed.
    ''' </summary>
    Private Sub EmployeeToFile()
        Dim WgHWb As Boolean = False
        Dim a As Integer
        Dim Gewijzigd As Boolean = False

        Try
            ErBnaam = ""
            Fase = 0
            ' Any options string shorter than 4 becomes "1111", so the Substring(3, 1) below
            ' always has a fourth character to read.
            If instellingen.opties.Length < 4 Then instellingen.opties = "1111"
            If instellingen.opties = "4" Then instellingen.opties &= "0"
            If instellingen.opties.Substring(3, 1) = "0" Then
                WgHWb = True
            Else
                ' Only indices 1 to 211 are compared, after trimming, so differences in leading or
                ' trailing spaces alone never count as a change.
                For a = 1 To 211
                    If OriEmp(a).Trim <> Emp(a).Trim Then
                        Gewijzigd = True
                        Exit For
                    End If
                Next
                If Not Gewijzigd Then
                    For a = 1 To 2
                        For b = 1 To 30
                            If OriWlk(a, b).Trim <> Wlk(a, b).Trim Then
                                Gewijzigd = True
                                ' Exit For leaves only the inner loop; the outer loop runs on, but
                                ' Gewijzigd stays True.
                                Exit For
                            End If
                        Next
                    Next
                End If
                If Gewijzigd Then
                    ' The flag is cleared here, so only the first save of the new employee skips
                    ' the question.
                    If OpslNweEmp = True Then
                        OpslNweEmp = False
                        WgHWb = True
                    Else
                        If MessageBox.Show("U heeft gewijzigd.  Wilt u de wijzigingen opslaan?", "LogiSal Werknemer", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            WgHWb = True
                        Else
                            WgHWb = False
                        End If
                    End If
                End If
            End If
            If WgHWb Then
                ' A wrong-length EmpNr stops before anything is written, and the early Return also
                ' leaves NweEmp unchanged.
                If EmpNr.Length <> 4 Then
                    MessageBox.Show("Werknemer schrijf fout fase 77122. Waarschuw de helpdesk.", "logiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                SchrijfEmpStam()
                ' Copies ErBnaam as SchrijfEmpStam leaves it, so this must stay right after that
                ' call.
                Bnaam = ErBnaam
                SchrijfLooncodesWn()
                For Werknemer As Integer = 1 To 211
                    OriEmp(Werknemer) = Emp(Werknemer)
                Next
                For a = 1 To 2
                    For b = 1 To 30
                        OriWlk(a, b) = Wlk(a, b)
                    Next
                Next
            End If
            ' Cleared whether or not the user chose to save.
            NweEmp = False
        Catch ex As Exception
            ErModule = "frm_Werknemer - EmployeeToFile"
            ErPres()
        End Try
    End Sub

    Private Sub SaveOmschrijvingToFile()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 52
            ' Pad is joined with no separator added; with WgNr "12" and EmpNr "0034" the file is
            ' Pad & "12\12te0034.dat".
            ErBnaam = Pad & WgNr & "\" & WgNr & "TE" & EmpNr & ".dat"
            ' The single-argument SaveFile writes the text box content in RTF format.
            rtb_Notities.SaveFile(ErBnaam)
        Catch ex As Exception
            ErModule = "frm_Werknemer - SaveOmschrijvingToFile"
            ErPres()
        End Try
    End Sub

    Private Sub VPMeldActions()
        Try
            ErBnaam = ""
            Fase = 0
            ' Mode 1 or 3 in WG(44) needs the folder in WG(45); if it is missing, the Return
            ' leaves Changed set.
            If Val(WG(44)) = 3 Or Val(WG(44)) = 1 Then
                If Not Directory.Exists(WG(45)) Then
                    MessageBox.Show("De opgegeven directory " & WG(45) & " bestaat niet (meer)." & Environment.NewLine & "U kunt via Werkgever, tab Export een nieuwe directory opgeven.", "Export VPmeld", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            ' Mode 3 asks first, mode 1 writes without asking, and any other mode writes nothing;
            ' in each case Changed is cleared, even if the user answers No.
            If Changed Then
                If Val(WG(44)) = 3 Then
                    If MessageBox.Show("Wilt u een importbestand voor VPmeld/Plato klaarzetten?", "U heeft gewijzigd.", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        VPMeldSchrijven(False, False)
                    End If
                ElseIf Val(WG(44)) = 1 Then
                    VPMeldSchrijven(False, False)
                End If
                Changed = False
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - VPMeldActions"
            ErPres()
        End Try
    End Sub

#End Region

End Class
