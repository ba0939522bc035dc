Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits Form

    ''' <summary>
    ''' Removes the selected wage code from the Wlk list, which is 1-based and holds two values per
    ''' entry (rows 1 and 2). The grid index is 0-based, so one is added to it. From that position
    ''' on, each entry takes the values of the next one, and then WlkLaatste is lowered by one. For
    ''' example, with WlkLaatste = 3 and grid row 1 selected, RwIndex is 2, entries 2 to 4 take the
    ''' values of entries 3 to 5, and WlkLaatste becomes 2.
    ''' </summary>
    Private Sub cmd_LoonCodeVerwijderen_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeVerwijderen.Click
        Try
            ' ErBnaam and Fase are cleared on entry, as in every handler here, so values left by
            ' an earlier handler do not go along to ErPres if this one fails. The catch block
            ' names this handler in ErModule before calling ErPres.
            ErBnaam = ""
            Fase = 0
            Dim n As Integer
            Dim RwIndex As Integer
            If dgv_LoonCodes.SelectedRows.Count = 0 Then
                MessageBox.Show("Selecteer de looncode die verwijderd moet worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            RwIndex = dgv_LoonCodes.CurrentRow.Index + 1
            For n = RwIndex To WlkLaatste + 1
                Wlk(1, n) = Wlk(1, n + 1)
                Wlk(2, n) = Wlk(2, n + 1)
            Next n
            WlkLaatste = WlkLaatste - 1
            ' Called only after the shift and the new count are in place, so the grid is filled
            ' from the shortened list.
            VulGridLoonCodes()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeVerwijderen_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Cancels wage-code editing: the buttons are reset through KnoppenAanExtra before the panel is
    ''' hidden, and no Wlk data is touched.
    ''' </summary>
    Private Sub cmd_LoonCodeCancel_Click(sender As Object, e As EventArgs) Handles cmd_LoonCodeCancel.Click
        Try
            ErBnaam = ""
            Fase = 0
            KnoppenAanExtra()
            pnl_LoonVergoedingen.Visible = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeCancel_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the employer's agreement code from the WG record into the employee record, and then
    ''' shows it in the combo box.
    ''' </summary>
    Private Sub cmd_CAO_Click(sender As Object, e As EventArgs) Handles cmd_CAO.Click
        Try
            ErBnaam = ""
            Fase = 0
            Emp(45) = WG(25) 'cao code
            cbo_Cao.Text = Emp(45)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_CAO_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Checks the start date when focus leaves the box, stores it in Emp(14) and sets the start of
    ''' the first wage-tax period. An empty box leaves Emp(14) and the period field unchanged.
    ''' </summary>
    Private Sub lgs_DatumInDienst_Leave(sender As Object, e As EventArgs) Handles lgs_DatumInDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If lgs_DatumInDienst.IsEmpty Then Return

            ' The booking year is parsed as an integer and raised by one before the range check. A
            ' non-numeric booking year throws and ends up in the catch block.
            If lgs_DatumInDienst.ControleOpJaar(Integer.Parse(instellingen.boekJaar) + 1, LogiSalDateBox.CheckOpties.RNGOutside) Then
                MessageBox.Show("Datum in dienst jaartal klopt niet.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumInDienst.Reset(False)
                lgs_DatumInDienst.Select()
            ElseIf lgs_DatumInDienst.ControleOpJaar(1900, LogiSalDateBox.CheckOpties.RNGBefore) Then
                MessageBox.Show("Datum in dienst kan niet eerder dan 1900 zijn", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumInDienst.Reset(False)
                lgs_DatumInDienst.Select()
            End If

            ' Stored in the file format that DatumAsForFile gives, which is not the on-screen
            ' text.
            Emp(14) = lgs_DatumInDienst.DatumAsForFile

            ' When the start year equals AP(33), the first wage-tax period begins on the start
            ' date's day and month. For any other year it begins on the first of January.
            If lgs_DatumInDienst.DatumAsJaar = AP(33) Then     'zelfde jaar in dienst als lhtijdvak1
                lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsDagMaand, False)
            Else
                lgs_LoonHeffingTijdvak1.AddValue("01/01", False)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumInDienst_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_LoonLHVorigJaar_Leave(sender As Object, e As EventArgs) Handles lgs_LoonLHVorigJaar.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Emp(108) keeps the formatted text of the number rather than a numeric value.
            Emp(108) = lgs_LoonLHVorigJaar.GetalAsFormatted
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_LoonLHVorigJaar_Leave"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' When the box is checked outside form load and the user agrees, every fund slot whose code is
    ''' a ZVW code is switched on or off for both employer and employee. The checkboxes are then
    ''' updated, and the matching employer ZVW setting is switched on. Unchecking the box does
    ''' nothing here.
    ''' </summary>
    Private Sub chk_ProstitutieRegeling_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ProstitutieRegeling.CheckedChanged
        Dim schakelaarsWg As String = ""
        Dim schakelaarsWn As String = ""
        Dim zvwBlok As Integer = 0
        Dim n As Integer = 0
        Try
            ErBnaam = ""
            Fase = 0
            ' Prevents the prompt and the rewrite when the checkbox is set while the form loads.
            If FormLoad Then Exit Sub
            If chk_ProstitutieRegeling.Checked Then
                Fase = 653
                If MessageBox.Show("U heeft deze werknemer prostitutie opting In gemaakt." & Environment.NewLine _
                                   & "LogiSal regelt dat het SWVloon op nul wordt gesteld." & Environment.NewLine _
                                   & "Voor de prostitutieregeling is de zvw-bijdrage van toepassing." & Environment.NewLine _
                                   & "Wilt u dat LogiSal nu de zvw-bijdrage aktiveert en de zvw-wg uitzet?" & Environment.NewLine _
                                   & "Druk op F2 voor meer informatie over het instellen van Zvw laag.", "Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                    Exit Sub
                End If

                ' There are 30 fund slots, and slot n has its code at WG(52 + n*30), so slot 2 is
                ' read from WG(112). Each slot adds exactly one character to each flag string,
                ' which keeps character position n tied to slot n.
                For n = 0 To 29
                    ' A WNSZVW* slot is switched off for both sides.
                    If WG(52 + n * 30) = "WNSZVW*" Then
                        schakelaarsWg += "0"
                        schakelaarsWn += "0"
                    ElseIf WG(52 + n * 30) = "WNSZVWV*" Then
                        schakelaarsWg += "1"
                        schakelaarsWn += "1"
                    Else
                        ' Any other slot keeps its current flag. Emp(94) and Emp(95) must
                        ' therefore be at least 30 characters long, or Substring throws.
                        schakelaarsWg += Emp(94).Substring(n, 1)
                        schakelaarsWn += Emp(95).Substring(n, 1)
                    End If
                Next n
                Emp(94) = schakelaarsWg
                Emp(95) = schakelaarsWn

                Fase = 72

                ' Emp(94) holds the employer flags and Emp(95) the employee flags. Positions 0 to
                ' 9 drive the pension boxes, 10 to 19 the insurance boxes and 20 to 29 the
                ' social-fund boxes. Each character is converted to a number, and any nonzero
                ' value checks its box.
                chk_PensioenWgDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(0, 1)))
                chk_PensioenWgDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(1, 1)))
                chk_PensioenWgDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(2, 1)))
                chk_PensioenWgDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(3, 1)))
                chk_PensioenWgDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(4, 1)))
                chk_PensioenWgDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(5, 1)))
                chk_PensioenWgDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(6, 1)))
                chk_PensioenWgDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(7, 1)))
                chk_PensioenWgDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(8, 1)))
                chk_PensioenWgDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(9, 1)))

                chk_PensioenWnDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(0, 1)))
                chk_PensioenWnDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(1, 1)))
                chk_PensioenWnDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(2, 1)))
                chk_PensioenWnDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(3, 1)))
                chk_PensioenWnDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(4, 1)))
                chk_PensioenWnDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(5, 1)))
                chk_PensioenWnDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(6, 1)))
                chk_PensioenWnDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(7, 1)))
                chk_PensioenWnDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(8, 1)))
                chk_PensioenWnDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(9, 1)))

                chk_VerzekeringToepassen11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(10, 1)))
                chk_VerzekeringToepassen12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(11, 1)))
                chk_VerzekeringToepassen13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(12, 1)))
                chk_VerzekeringToepassen14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(13, 1)))
                chk_VerzekeringToepassen15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(14, 1)))
                chk_VerzekeringToepassen16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(15, 1)))
                chk_VerzekeringToepassen17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(16, 1)))
                chk_VerzekeringToepassen18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(17, 1)))
                chk_VerzekeringToepassen19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(18, 1)))
                chk_VerzekeringToepassen20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(19, 1)))

                chk_VerzekeringWnDeel11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(10, 1)))
                chk_VerzekeringWnDeel12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(11, 1)))
                chk_VerzekeringWnDeel13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(12, 1)))
                chk_VerzekeringWnDeel14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(13, 1)))
                chk_VerzekeringWnDeel15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(14, 1)))
                chk_VerzekeringWnDeel16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(15, 1)))
                chk_VerzekeringWnDeel17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(16, 1)))
                chk_VerzekeringWnDeel18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(17, 1)))
                chk_VerzekeringWnDeel19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(18, 1)))
                chk_VerzekeringWnDeel20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(19, 1)))

                chk_SocialeFondsenWgDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(20, 1)))
                chk_SocialeFondsenWgDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(21, 1)))
                chk_SocialeFondsenWgDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(22, 1)))
                chk_SocialeFondsenWgDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(23, 1)))
                chk_SocialeFondsenWgDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(24, 1)))
                chk_SocialeFondsenWgDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(25, 1)))
                chk_SocialeFondsenWgDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(26, 1)))
                chk_SocialeFondsenWgDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(27, 1)))
                chk_SocialeFondsenWgDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(28, 1)))
                chk_SocialeFondsenWgDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(29, 1)))

                chk_SocialeFondsenWnDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(20, 1)))
                chk_SocialeFondsenWnDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(21, 1)))
                chk_SocialeFondsenWnDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(22, 1)))
                chk_SocialeFondsenWnDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(23, 1)))
                chk_SocialeFondsenWnDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(24, 1)))
                chk_SocialeFondsenWnDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(25, 1)))
                chk_SocialeFondsenWnDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(26, 1)))
                chk_SocialeFondsenWnDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(27, 1)))
                chk_SocialeFondsenWnDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(28, 1)))
                chk_SocialeFondsenWnDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(29, 1)))

                ' The sex-worker opt-in leaves the employee no longer marked as Zvw-insured.
                chk_ZwVerzekerd.Checked = False
                Fase = 271
                'look for item number
                For n = 1 To 30
                    If WG(22 + n * 30) = "WNSZVWV*" Then
                        zvwBlok = n
                        Exit For
                    End If
                Next n
                If zvwBlok <> 0 Then
                    ' WG(21 + n*30) is the cell just before the matched code. Only an "N" there is
                    ' changed to "J", and only then are the employer record written and the tab
                    ' settings refreshed. Any other value is left as it is.
                    If WG(21 + zvwBlok * 30) = "N" Then
                        WG(21 + zvwBlok * 30) = "J"
                        SchrijfWgStam()
                        SetTabInstelling()
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ProstitutieRegeling_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checking the anonymous rate outside form load clears chk_Nedeco, so the two cannot both be
    ''' checked, and shows a reminder about the message field on the EXTRA tab. Unchecking has no
    ''' effect.
    ''' </summary>
    Private Sub chk_AnoniemTarief_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AnoniemTarief.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            If FormLoad Then Exit Sub
            If chk_AnoniemTarief.Checked Then
                chk_Nedeco.Checked = False
                MessageBox.Show("U vraagt om toepassing van het anoniemtarief." & Environment.NewLine _
                                & "Wij adviseren u de boodschap onderaan de slip in te vullen. Zie tab EXTRA.", "Anoniementarief", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_AnoniemTarief_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other checkbox handlers, this one has no FormLoad guard.
    ''' </summary>
    Private Sub chk_ArtiestBinnenland_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ArtiestBinnenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' A domestic artist cannot also be a foreign artist, a student or a foreign athlete.
            ' Those boxes are cleared, the foreign-athlete fee is set to zero and locked, and the
            ' employment type is set to the fourth entry of the list.
            If chk_ArtiestBinnenland.Checked Then
                lgs_SporterBuitenlandGage.AddValue("0")
                lgs_SporterBuitenlandGage.Enabled = False
                chk_ArtiestBuitenland.Checked = False
                chk_Student.Checked = False
                chk_SporterBuitenland.Checked = False

                lgs_ArtiestGage.Enabled = True      'Wordt geupdate op werknemer
                cbo_DienstVerband.SelectedIndex = 3
            Else
                lgs_ArtiestGage.Enabled = False
            End If
            Fase = 10
            If chk_ArtiestBinnenland.Checked Then
                ' A fee that is empty or zero is filled with the default from AP(25). A
                ' fee the user already entered is kept.
                If lgs_ArtiestGage.IsEmpty Or lgs_ArtiestGage.GetalAsDouble = 0 Then
                    lgs_ArtiestGage.AddValue(AP(25))
                End If
            Else
                ' Unchecking both disables the artist fee and zeroes it.
                lgs_ArtiestGage.AddValue(0)
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBinnenland_CheckedChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' When focus leaves the box, Emp(72) is updated and the ZVW settings are applied. If the
    ''' status changed while the employee already has a payslip file, the user is asked to confirm
    ''' first.
    ''' </summary>
    Private Sub chk_ArtiestBinnenland_Leave(sender As Object, e As EventArgs) Handles chk_ArtiestBinnenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Emp(72) holds "1" or "0". Convert.ToInt32 turns True into 1, so an unchanged status
            ' never triggers the payslip check.
            If Convert.ToInt32(chk_ArtiestBinnenland.Checked) <> ConvertToInt32(Emp(72)) Then
                'wijzig van parameter terwijl er salarisrecords zijn
                If SlipCheck() Then
                    If MessageBox.Show("U wijzigt ARTIEST BINNENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine _
                                       & "Bij wijziging van deze status adviseren wij u een nieuwe werknemer te maken." & Environment.NewLine _
                                       & "Wilt u deze wijziging to doorzetten", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                        ' Declining restores the box and the fee that unchecking cleared to the
                        ' stored values and leaves before Emp(72) and the ZVW settings are written.
                        chk_ArtiestBinnenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(72)))
                        lgs_ArtiestGage.AddValue(Emp(73))
                        Exit Sub
                    End If
                End If
            End If

            Emp(72) = Convert.ToInt32(chk_ArtiestBinnenland.Checked).ToString
            Fase = 10
            If chk_ArtiestBinnenland.Checked Then
                ' As in the CheckedChanged handler, an empty or zero fee gets the default.
                If lgs_ArtiestGage.IsEmpty Or lgs_ArtiestGage.GetalAsDouble = 0 Then
                    lgs_ArtiestGage.AddValue(AP(25))
                End If
            End If
            Fase = 20
            If chk_ArtiestBinnenland.Checked Then
                ' Both ZVW codes are passed False when the employee is a domestic artist, and True
                ' when not.
                ArtiestBinnenlandInstellingActies("WNSZVW*", False)
                ArtiestBinnenlandInstellingActies("WNSZVWV*", False)
            Else
                ArtiestBinnenlandInstellingActies("WNSZVW*", True)
                ArtiestBinnenlandInstellingActies("WNSZVWV*", True)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBinnenland_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Tells whether payslips exist by checking for the employee's slip file. With WgNr "12" and
    ''' EmpNr "7", the path is Pad followed by 12\12sl7.dat.
    ''' </summary>
    Private Function SlipCheck() As Boolean
        Try
            ErBnaam = ""
            Fase = 0
            ' The path is kept in ErBnaam, so it is still there if ErPres is reached. File.Exists
            ' returns False instead of throwing on a missing or malformed path.
            ErBnaam = Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat"
            Return File.Exists(ErBnaam)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-SlipCheck"
            ErPres()
            ' A failure counts as "no payslips", so callers skip their confirmation.
            Return False
        End Try
    End Function
End Class
