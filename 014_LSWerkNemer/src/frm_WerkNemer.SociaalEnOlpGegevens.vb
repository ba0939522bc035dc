Imports LogiSal
Imports LogiSal.GeneralFunctions
Imports System.ComponentModel

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MouseDown fires before Click, so the menu state set here is in place when
    ''' dgv_LoonCodes_Click shows the menu.
    ''' </summary>
    Private Sub dgv_LoonCodes_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgv_LoonCodes.MouseDown
        Try
            Fase = 0 : ErBnaam = ""

            ' Items 0 and 1 are enabled only when the press lands on a cell or a row header. Items
            ' 2 and 3 stay enabled everywhere, including empty grid space.
            Dim info = dgv_LoonCodes.HitTest(e.X, e.Y)
            If (info.Type = DataGridViewHitTestType.Cell Or info.Type = DataGridViewHitTestType.RowHeader) Then
                cms_SubMenu.Items(0).Enabled = True
                cms_SubMenu.Items(1).Enabled = True
                cms_SubMenu.Items(2).Enabled = True
                cms_SubMenu.Items(3).Enabled = True
            Else
                cms_SubMenu.Items(0).Enabled = False
                cms_SubMenu.Items(1).Enabled = False
                cms_SubMenu.Items(2).Enabled = True
                cms_SubMenu.Items(3).Enabled = True
            End If

        Catch ex As Exception
            ' ErModule names this handler before ErPres is called; every handler in this class
            ' follows the same pattern.
            ErModule = "Emp - frm_WerkNemer - dgv_LoonCodes_MouseDown" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The menu opens at the current cursor position on any click in the grid, using the enablement
    ''' already set by MouseDown.
    ''' </summary>
    Private Sub dgv_LoonCodes_Click(sender As Object, e As EventArgs) Handles dgv_LoonCodes.Click
        Try
            cms_SubMenu.Show(MousePosition)
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - dgv_LoonCodes_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the address when focus leaves the field. Surrounding spaces are removed in the box
    ''' itself, so the stored value is the trimmed text.
    ''' </summary>
    Private Sub txt_Email_Leave(sender As Object, e As EventArgs) Handles txt_Email.Leave
        Try
            Fase = 0 : ErBnaam = ""

            If txt_Email.Text.Trim <> txt_Email.Text Then
                txt_Email.Text = txt_Email.Text.Trim()
            End If
            ' An empty field is accepted without calling CheckEmail.
            If txt_Email.Text.Trim.Length = 0 Then Exit Sub

            ' When CheckEmail rejects the address, focus goes back to the field. The text is left
            ' as typed so it can be corrected.
            If CheckEmail(txt_Email.Text.Trim, True) = False Then
                txt_Email.Focus()
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_Email_Leave" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the user agrees to correct a negative company-car amount, or when an
    ''' error occurs, so the caller can stop. A positive or zero amount, a missing company-car line,
    ''' or a "No" answer all return True.
    ''' </summary>
    Private Function CheckAutoZaakNegatief() As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            Dim index As Integer = 0
            For v As Integer = 1 To WlkLaatste
                If LK(4, ConvertToInt32(Wlk(1, v)) - 100).Substring(27, 1) = "A" Then
                    index = v : Exit For
                End If
            Next

            ' index stays 0 when no company-car line exists, which skips the amount test.
            If index > 0 AndAlso ConvertToDouble(Wlk(2, index)) < 0 Then
                Dim msg As String = "Auto van de zaak heeft vrijwel altijd een POSITIEF bedrag want het is een bijtelpost." & Environment.NewLine
                msg &= "U heeft een negatief bedrag. " & Environment.NewLine
                msg &= "Wilt u het bedrag aanpassen?"
                ' Answering Yes switches to the wage tab so the amount can be edited, and returns
                ' False.
                If MessageBox.Show(msg, applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    tbc_WerkNemer.SelectedTab = tpg_LoonED
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - CheckAutoZaakNegatief" : ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only when Emp(40) holds "4" does this search for enabled employee insurances among the WG
    ''' columns 350 to 620. WG(kol + 2) is compared with four fixed labels. An employee-insurance
    ''' flag that is on triggers a prompt to switch the flags off. Returns False when the user
    ''' declines or an error occurs.
    ''' </summary>
    Private Function CheckStagiair() As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            If Emp(40).Trim = "4" Then
                Dim IstagiairsWs As Boolean = False
                Dim index As Integer
                Dim kol As Integer = 350
                Do
                    ' Maps a column to a flag position in Emp(94). For kol 350 the expression is
                    ' 300 / 30 = 10, and for 620 it is 570 / 30 = 19, so only positions around 10
                    ' to 19 are tested. Many neighbouring columns share one position.
                    index = ConvertToInt32((kol - 50) / 30)
                    ' The first matching label whose flag is "1" ends the search, so a single
                    ' enabled insurance is enough to prompt.
                    If WG(kol + 2) = "WNSWAOBASIS*" And Emp(94).Substring(index, 1) = "1" Then
                        IstagiairsWs = True : Exit Do
                    ElseIf WG(kol + 2) = "WNSWHK*" And Emp(94).Substring(index, 1) = "1" Then
                        IstagiairsWs = True : Exit Do
                    ElseIf WG(kol + 2) = "WNSWE*" And Emp(94).Substring(index, 1) = "1" Then
                        IstagiairsWs = True : Exit Do
                    ElseIf WG(kol + 2) = "WNSWA*" And Emp(94).Substring(index, 1) = "1" Then
                        IstagiairsWs = True : Exit Do
                    End If
                    kol += 1
                Loop While kol <= 620

                If IstagiairsWs = True Then
                    Dim msg As String = "Deze werknemer heeft als aard arbeidsverhouding 'stagiair'." & Environment.NewLine
                    msg &= "Dit betekent dat de werknemersverzekeringen op de tab 'instellingen' niet aan mogen staan." & Environment.NewLine
                    msg &= "Wilt u deze nu uitschakelen?"
                    ' On Yes, every column carrying one of the four labels has its Emp(94) flag
                    ' overwritten with "0", whether or not it was on.
                    If MessageBox.Show(msg, applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        Dim kol2 As Integer = 350
                        Do
                            index = ConvertToInt32((kol2 - 50) / 30)
                            If WG(kol2 + 2) = "WNSWAOBASIS*" Then
                                Emp(94) = Emp(94).Substring(0, index) & "0" & Emp(94).Substring(index + 1)
                            ElseIf WG(kol2 + 2) = "WNSWHK*" Then
                                Emp(94) = Emp(94).Substring(0, index) & "0" & Emp(94).Substring(index + 1)
                            ElseIf WG(kol2 + 2) = "WNSWE*" Then
                                Emp(94) = Emp(94).Substring(0, index) & "0" & Emp(94).Substring(index + 1)
                            ElseIf WG(kol2 + 2) = "WNSWA*" Then
                                Emp(94) = Emp(94).Substring(0, index) & "0" & Emp(94).Substring(index + 1)
                            End If
                            kol2 += 1
                        Loop While kol2 <= 620
                        ' Copies flag positions 10 to 19 of the updated Emp(94) into the same
                        ' positions of Emp(95), keeping Emp(95)'s first ten and last ten
                        ' characters. Both strings must be long enough for these substrings.
                        Emp(95) = Emp(95).Substring(0, 10) & Emp(94).Substring(10, 10) & Emp(95).Substring(20, 10)

                        Return True
                    Else
                        ' On No, the settings tab is shown and False is returned, so the caller
                        ' can keep the form open for manual correction.
                        tbc_WerkNemer.SelectedTab = tpg_Instelling : Return False
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - CheckStagiair" : ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A blank country is allowed. Any other text must match a list entry exactly, ignoring case,
    ''' as FindStringExact does.
    ''' </summary>
    Private Sub cbo_Woonland_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbo_Woonland.Validating
        Try
            Fase = 0 : ErBnaam = ""
            If cbo_Woonland.Text.Trim.Length = 0 Then Exit Sub
            Dim index As Integer = cbo_Woonland.FindStringExact(cbo_Woonland.Text)
            If index = -1 Then
                MessageBox.Show("Geen geldige invoer. Kies een land uit de lijst.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Cancelling keeps focus in the combo box. The text is then reset to the Dutch
                ' entry, so the box never keeps an invalid value.
                e.Cancel = True
                cbo_Woonland.Text = "NL - Nederland"
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_Woonland_Validating" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the social-insurance choices into sociaalInformatie as list indexes. A combo box with
    ''' no selection contributes -1.
    ''' </summary>
    Private Sub GetSociaalGegevens()
        Try
            ' Only the agricultural and temporary-agency sectors fill their extra field; for other
            ' sectors that field keeps its earlier value.
            If currentSector = eSector.sectorAgrarisch Then
                sociaalInformatie.codeCollandAgrarisch = cbo_AgrarischCodeColland.SelectedIndex
            ElseIf currentSector = eSector.sectorUitzend Then
                sociaalInformatie.CodeRedenEindeFlexwerker = cbo_UitzendRedenEindeFlexwerker.SelectedIndex
            End If

            sociaalInformatie.invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedIndex
            sociaalInformatie.contractDuur = cbo_ContractsDuur.SelectedIndex
            sociaalInformatie.codeLagerLoon = cbo_CodeLagerLoon.SelectedIndex
            sociaalInformatie.arbeidsPatroon = cbo_ArbeidsPatroon.SelectedIndex
            ' Convert.ToInt32 on the check state stores 1 when checked and 0 otherwise.
            sociaalInformatie.nietMeenemenInSepa = Convert.ToInt32(chk_Clieop03.Checked)
            sociaalInformatie.nietMeenemenOlp = cbo_NietMeenemenOlp.SelectedIndex
            ' The three radio buttons map to 0, 1 and 2. If none is checked, Less keeps its
            ' previous value.
            If opt_EssGeen.Checked Then
                sociaalInformatie.Less = 0
            ElseIf Opt_EssActief.Checked Then
                sociaalInformatie.Less = 1
            ElseIf Opt_EssUitgezonderd.Checked Then
                sociaalInformatie.Less = 2
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetSociaalGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills olpInformatie with sector-specific pension details. Codes are cut from list texts of
    ''' the form "code description"; for example, "123 Omschrijving" yields "123". Fields not
    ''' touched by the current sector keep their earlier values.
    ''' </summary>
    Private Sub GetOlpGegevens()
        Try
            ' The end-of-employment reason is taken whenever one is selected, for every sector.
            If Lst_RedenEindeIKV.SelectedIndex >= 0 Then
                olpInformatie.redenEindeIkvCode = Lst_RedenEindeIKV.SelectedItem.ToString.Substring(0, Lst_RedenEindeIKV.SelectedItem.ToString.IndexOf(" "))
            End If

            Select Case currentSector
                Case eSector.sectorBouw, eSector.sectorBouwAfbouw, eSector.sectorArchitect
                    ' Without a selection the CAO code becomes Nothing. Boolean choices fall back
                    ' to False, and the wage-type code falls back to index 0.
                    olpInformatie.caoCode = If(cbo_BouwCao.SelectedIndex >= 0 = True, cbo_BouwCao.SelectedItem.ToString.Substring(0, cbo_BouwCao.SelectedItem.ToString.IndexOf(" ")), Nothing)
                    olpInformatie.beroepenCode = lgs_BouwBeroepsCode.GetalAsFormatted
                    olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")
                    ' meetellen is set to True for the three construction-related sectors only.
                    olpInformatie.meetellen = True
                    olpInformatie.gemoedsBezwaard = If(cbo_BouwGemoedsBezwaarde.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwGemoedsBezwaarde.SelectedItem.ToString), False)
                    olpInformatie.individueleVrijstelling = If(cbo_BouwIndividueleVrijstelling.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwIndividueleVrijstelling.SelectedItem.ToString), False)
                    olpInformatie.soortLoonCode = If(cbo_BouwSoortLoon.SelectedIndex >= 0, cbo_BouwSoortLoon.SelectedIndex, 0)

                Case eSector.sectorSchoonmaak
                    olpInformatie.caoCode = If(cbo_SchoonmaakCao.SelectedIndex >= 0, cbo_SchoonmaakCao.SelectedItem.ToString.Substring(0, cbo_SchoonmaakCao.SelectedItem.ToString.IndexOf(" ")), Nothing)
                    olpInformatie.beroepenCode = lgs_SchoonmaakBeroepsCode.GetalAsFormatted
                    olpInformatie.olpCode = If(cbo_SchoonmaakOlpCode.SelectedIndex >= 0, cbo_SchoonmaakOlpCode.SelectedItem.ToString.Substring(0, 3), "")
                    ' Both the OLP code and the IKV specification are taken from the first three
                    ' characters of the same cleaning combo box.
                    olpInformatie.verbijzonderingIkvCode = If(cbo_SchoonmaakOlpCode.SelectedIndex >= 0, cbo_SchoonmaakOlpCode.SelectedItem.ToString.Substring(0, 3), "")

                Case eSector.sectorAgrarisch
                    olpInformatie.caoCode = If(cbo_AgrarischCaoCode.SelectedIndex >= 0, cbo_AgrarischCaoCode.SelectedItem.ToString.Substring(0, cbo_AgrarischCaoCode.SelectedItem.ToString.IndexOf(" ")), Nothing)

                Case eSector.sectorDetailHandel
                    olpInformatie.beroepenCode = lgs_DetailHandelBeroepsCode.GetalAsFormatted

                Case eSector.sectorUitzend
                    ' A temporary-agency employee whose CAO text starts with "10" takes the
                    ' construction fields from the construction controls. Other agency CAOs leave
                    ' those fields unchanged.
                    If cbo_Cao.Text.StartsWith("10") Then
                        olpInformatie.caoCode = If(cbo_BouwCao.SelectedIndex >= 0 = True, cbo_BouwCao.SelectedItem.ToString.Substring(0, cbo_BouwCao.SelectedItem.ToString.IndexOf(" ")), Nothing)
                        olpInformatie.beroepenCode = lgs_BouwBeroepsCode.GetalAsFormatted
                        olpInformatie.gemoedsBezwaard = If(cbo_BouwGemoedsBezwaarde.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwGemoedsBezwaarde.SelectedItem.ToString), False)
                        olpInformatie.individueleVrijstelling = If(cbo_BouwIndividueleVrijstelling.SelectedIndex >= 0, ConvertToBoolean(cbo_BouwIndividueleVrijstelling.SelectedItem.ToString), False)
                        olpInformatie.soortLoonCode = If(cbo_BouwSoortLoon.SelectedIndex >= 0, cbo_BouwSoortLoon.SelectedIndex, 0)
                        olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")
                    End If
            End Select

            ' After the sector switch, a SectorID of "035" always overwrites the IKV specification
            ' with the construction combo box's value, whatever currentSector is.
            If SectorID = "035" Then olpInformatie.verbijzonderingIkvCode = If(cbo_BouwVerbijzonderingIkvCode.SelectedIndex >= 0, cbo_BouwVerbijzonderingIkvCode.SelectedItem.ToString.Substring(0, 3), "")

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetOlpGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the position of the first item containing code anywhere in its text, or -1 if none
    ''' does. Because matching is by substring, "12" would also match an earlier item beginning
    ''' "112".
    ''' </summary>
    Private Function GetIndex(code As String, myControl As ListBox) As Integer
        Try
            Dim teller As Integer = 0
            For Each it As String In myControl.Items
                Dim tempIndex As Integer = it.IndexOf(code)
                If tempIndex <> -1 Then
                    Return teller
                End If
                teller += 1
            Next
            Return -1

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetIndex" : ErPres()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ComboBox counterpart of the ListBox overload, with the same first-substring-match rule and
    ''' -1 result.
    ''' </summary>
    Private Function GetIndex(code As String, myControl As ComboBox) As Integer
        Try
            Dim teller As Integer = 0
            For Each it As String In myControl.Items
                Dim tempIndex As Integer = it.IndexOf(code)
                If tempIndex <> -1 Then
                    Return teller
                End If
                teller += 1
            Next
            Return -1

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetIndex" : ErPres()
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Looks up the default amount for the wage code selected in lst_LoonCodes. A selection must
    ''' exist; otherwise the indexing fails and Nothing is returned through the Catch.
    ''' </summary>
    Private Function GetDefaultBedrag() As String
        Try
            Dim tempBedrag As String = Nothing
            Dim tempLc As String = lst_LoonCodes.SelectedItems(0).ToString.Substring(0, 3)
            Dim tempLk As Integer = 0
            Do
                ' LK rows store the code minus 100, so a selected item starting "145" matches the
                ' row whose LK(1, row) is 45. Rows 0 to 99 are searched, and the first match wins.
                If tempLc = (ConvertToInt32(LK(1, tempLk)) + 100).ToString Then
                    tempBedrag = LK(8, tempLk).Trim
                    Exit Do
                End If
                tempLk += 1
            Loop While tempLk <= 99
            ' Returns Nothing when no row matches, so callers must handle a missing default.
            Return tempBedrag

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetDefaultBedrag" : ErPres()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks the cleaning occupation code when the field loses focus. Values 633 to 648, 651 to
    ''' 681 and exactly 690 are accepted; 649, 650 or 682 would be rejected.
    ''' </summary>
    Private Sub lgs_SchoonmaakBeroepsCode_Leave(sender As Object, e As EventArgs) Handles lgs_SchoonmaakBeroepsCode.Leave
        Try
            If lgs_SchoonmaakBeroepsCode.GetalAsInteger >= 633 And lgs_SchoonmaakBeroepsCode.GetalAsInteger <= 648 Or _
               lgs_SchoonmaakBeroepsCode.GetalAsInteger >= 651 And lgs_SchoonmaakBeroepsCode.GetalAsInteger <= 681 Or _
               lgs_SchoonmaakBeroepsCode.GetalAsInteger = 690 Then
            Else
                MessageBox.Show("Geen geldige beroepscode. De beroepscodes voor de schoonmaak liggen tussen de 633 en 648 of tussen de 651 en 680.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' A rejected code is cleared and focus returns to the box, so the invalid value is
                ' not left in the field.
                lgs_SchoonmaakBeroepsCode.Reset() : lgs_SchoonmaakBeroepsCode.Focus()
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - lgs_SchoonmaakBeroepsCode_Leave" : ErPres()
        End Try
    End Sub


End Class
