Imports LogiSal.GeneralFunctions
Imports SelnoDor.IniFile
Imports SelnoDor.SelnoDorKeuzeData
Imports SelnoDor.Classes
Imports SelnoDor.SharedProcedures
Imports SelnoDor.WerkNemer.Data
Imports SelnoDor.WerkNemer.Processes
Imports SelnoDor.CustomControls
Imports LessClass

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Inlezen Controls en Resources"

#Region "Preparation"

#End Region

#End Region

#Region "Forminstellingen"

#End Region

#Region "Form Procedures"

    ''' <summary>
    ''' Switches off the "apply insurance" checkbox for slots 11 to 20 whose WG entry matches one of
    ''' four codes. It is called only after the user agrees in the intern prompt of
    ''' cbo_DienstVerband_SelectedIndexChanged. The matching employee-share checkboxes are left as
    ''' they are.
    ''' </summary>
    Private Sub StagiaireInstellingenActies()
        Try
            ErBnaam = ""
            Fase = 0
            Dim code As Integer
            ' tel walks every index from 350 to 620, but only every thirtieth value lines up with
            ' a slot. At tel = 350, WG(352) is read and code = (300 / 30) + 1 = 11. At tel = 620,
            ' WG(622) is read and code = (570 / 30) + 1 = 20. Values in between give fractional
            ' codes, and the result depends on ConvertToInt32.
            For tel As Integer = 350 To 620
                ' Fase is set to the current index before each lookup, so if an exception reaches
                ' the Catch, Fase still holds the index being processed.
                Fase = tel
                code = ConvertToInt32(((tel - 50) / 30) + 1)
                ' WG(tel + 2) at tel = 350 + 30k is WG(30 * (11 + k) + 22). This is the same
                ' layout ArtiestBinnenlandInstellingActies reads with Code * 30 + 22, so both
                ' methods address the same WG entry for a given slot.
                If WG(tel + 2) = "WNSWE*" Then
                    Select Case code
                        Case 11 : chk_VerzekeringToepassen11.Checked = False
                        Case 12 : chk_VerzekeringToepassen12.Checked = False
                        Case 13 : chk_VerzekeringToepassen13.Checked = False
                        Case 14 : chk_VerzekeringToepassen14.Checked = False
                        Case 15 : chk_VerzekeringToepassen15.Checked = False
                        Case 16 : chk_VerzekeringToepassen16.Checked = False
                        Case 17 : chk_VerzekeringToepassen17.Checked = False
                        Case 18 : chk_VerzekeringToepassen18.Checked = False
                        Case 19 : chk_VerzekeringToepassen19.Checked = False
                        Case 20 : chk_VerzekeringToepassen20.Checked = False
                    End Select
                End If
                ' The four code checks are independent and each clears the same checkbox, so a
                ' slot is switched off if its entry equals any one of them.
                If WG(tel + 2) = "WNSWAOBASIS*" Then
                    Select Case code
                        Case 11 : chk_VerzekeringToepassen11.Checked = False
                        Case 12 : chk_VerzekeringToepassen12.Checked = False
                        Case 13 : chk_VerzekeringToepassen13.Checked = False
                        Case 14 : chk_VerzekeringToepassen14.Checked = False
                        Case 15 : chk_VerzekeringToepassen15.Checked = False
                        Case 16 : chk_VerzekeringToepassen16.Checked = False
                        Case 17 : chk_VerzekeringToepassen17.Checked = False
                        Case 18 : chk_VerzekeringToepassen18.Checked = False
                        Case 19 : chk_VerzekeringToepassen19.Checked = False
                        Case 20 : chk_VerzekeringToepassen20.Checked = False
                    End Select
                End If
                If WG(tel + 2) = "WNSWHK*" Then
                    Select Case code
                        Case 11 : chk_VerzekeringToepassen11.Checked = False
                        Case 12 : chk_VerzekeringToepassen12.Checked = False
                        Case 13 : chk_VerzekeringToepassen13.Checked = False
                        Case 14 : chk_VerzekeringToepassen14.Checked = False
                        Case 15 : chk_VerzekeringToepassen15.Checked = False
                        Case 16 : chk_VerzekeringToepassen16.Checked = False
                        Case 17 : chk_VerzekeringToepassen17.Checked = False
                        Case 18 : chk_VerzekeringToepassen18.Checked = False
                        Case 19 : chk_VerzekeringToepassen19.Checked = False
                        Case 20 : chk_VerzekeringToepassen20.Checked = False
                    End Select
                End If
                If WG(tel + 2) = "WNSWA*" Then
                    Select Case code
                        Case 11 : chk_VerzekeringToepassen11.Checked = False
                        Case 12 : chk_VerzekeringToepassen12.Checked = False
                        Case 13 : chk_VerzekeringToepassen13.Checked = False
                        Case 14 : chk_VerzekeringToepassen14.Checked = False
                        Case 15 : chk_VerzekeringToepassen15.Checked = False
                        Case 16 : chk_VerzekeringToepassen16.Checked = False
                        Case 17 : chk_VerzekeringToepassen17.Checked = False
                        Case 18 : chk_VerzekeringToepassen18.Checked = False
                        Case 19 : chk_VerzekeringToepassen19.Checked = False
                        Case 20 : chk_VerzekeringToepassen20.Checked = False
                    End Select
                End If
            Next

        Catch ex As Exception
            ' ErModule names this method before ErPres runs, and every handler in the file follows
            ' the same Try/Catch pattern.
            ErModule = "Emp-frm_Werknemer-StagiaireInstellingenActies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets both the "apply" and the "employee share" checkboxes of slots 11 to 20 to value, for
    ''' every slot whose WG entry equals zoekCode. It looks up slot Code at WG(Code * 30 + 22), so
    ''' Code 11 reads WG(352) and Code 20 reads WG(622).
    ''' </summary>
    Private Sub ArtiestBinnenlandInstellingActies(ByVal zoekCode As String, ByVal value As Boolean)
        Try
            ErBnaam = ""
            Fase = 0
            ' All 30 slots are scanned, but the two nested Ifs below mean only matches in slots 11
            ' to 20 change a control. A match in slots 1 to 10 or 21 to 30 is silently ignored.
            For Code As Integer = 1 To 30
                If WG(Code * 30 + 22) = zoekCode Then
                    If Code > 10 Then
                        If Code <= 20 Then
                            Select Case Code
                                Case 11 : chk_VerzekeringToepassen11.Checked = value : chk_VerzekeringWnDeel11.Checked = value
                                Case 12 : chk_VerzekeringToepassen12.Checked = value : chk_VerzekeringWnDeel12.Checked = value
                                Case 13 : chk_VerzekeringToepassen13.Checked = value : chk_VerzekeringWnDeel13.Checked = value
                                Case 14 : chk_VerzekeringToepassen14.Checked = value : chk_VerzekeringWnDeel14.Checked = value
                                Case 15 : chk_VerzekeringToepassen15.Checked = value : chk_VerzekeringWnDeel15.Checked = value
                                Case 16 : chk_VerzekeringToepassen16.Checked = value : chk_VerzekeringWnDeel16.Checked = value
                                Case 17 : chk_VerzekeringToepassen17.Checked = value : chk_VerzekeringWnDeel17.Checked = value
                                Case 18 : chk_VerzekeringToepassen18.Checked = value : chk_VerzekeringWnDeel18.Checked = value
                                Case 19 : chk_VerzekeringToepassen19.Checked = value : chk_VerzekeringWnDeel19.Checked = value
                                Case 20 : chk_VerzekeringToepassen20.Checked = value : chk_VerzekeringWnDeel20.Checked = value
                            End Select
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-ArtiestBinnenlandInstellingActies"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Form Events"

#Region "Checkboxes"

    ''' <summary>
    ''' Makes foreign artist exclusive with domestic artist, foreign athlete and student. When
    ''' checked, the athlete fee is zeroed and locked and the artist fee is unlocked. When
    ''' unchecked, only the artist fee is locked.
    ''' </summary>
    Private Sub chk_ArtiestBuitenland_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ArtiestBuitenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            If chk_ArtiestBuitenland.Checked Then
                lgs_SporterBuitenlandGage.AddValue("0")
                lgs_SporterBuitenlandGage.Enabled = False
                chk_ArtiestBinnenland.Checked = False
                ' Clearing the athlete box does not loop back, because
                ' chk_SporterBuitenland_CheckedChanged only acts when its box becomes checked.
                chk_SporterBuitenland.Checked = False
                chk_Student.Checked = False
                lgs_ArtiestGage.Enabled = True
            Else
                lgs_ArtiestGage.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBuitenland_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the checkbox. It compares the box with the stored value in Emp(76),
    ''' treating True as 1 and False as 0.
    ''' </summary>
    Private Sub chk_ArtiestBuitenland_Leave(sender As Object, e As EventArgs) Handles chk_ArtiestBuitenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' AndAlso means SlipCheck is only called when the value has actually changed. The
            ' warning appears only when SlipCheck returns True.
            If Convert.ToInt32(chk_ArtiestBuitenland.Checked) <> ConvertToInt32(Emp(76)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt ARTIEST BUITENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    ' On No, the checkbox is put back to the stored Emp(76) value and the
                    ' deduction reset below is skipped.
                    chk_ArtiestBuitenland.Checked = ConvertToInt32(Emp(76)) <> 0
                    Exit Sub
                End If
            End If
            ' This block runs on Leave while the box is checked and differs from the stored Emp(76)
            ' value.
            If chk_ArtiestBuitenland.Checked AndAlso Convert.ToInt32(chk_ArtiestBuitenland.Checked) <> ConvertToInt32(Emp(76)) Then
                ' Emp(94) and Emp(95) are overwritten with thirty "0" characters each.
                ' SetTabInstelling is then called so the settings tab reflects the cleared strings
                ' before the message tells the user.
                Emp(94) = "000000000000000000000000000000"
                Emp(95) = "000000000000000000000000000000"
                SetTabInstelling()
                MessageBox.Show("Alle inhoudingen (tab instelling) zijn uitgezet." & Environment.NewLine & "Controleer alle inhoudingen op de tab INSTELLING", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBuitenland_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same change-and-payslip check as the artist box, against Emp(56). Answering No
    ''' restores the stored value; answering Yes keeps the new state and does nothing else here.
    ''' </summary>
    Private Sub chk_GeenLoonheffing_Leave(sender As Object, e As EventArgs) Handles chk_GeenLoonheffing.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If Convert.ToInt32(chk_GeenLoonheffing.Checked) <> ConvertToInt32(Emp(56)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt GEEN LOONHEFFING INHOUDEN terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    chk_GeenLoonheffing.Checked = ConvertToInt32(Emp(56)) <> 0
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_GeenLoonheffing_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub chk_Nedeco_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Nedeco.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Skipped while the form is loading, so setting the box from stored data does not
            ' clear the anonymous rate or show the message.
            If FormLoad Then Exit Sub
            ' In a single-line If, every colon-separated statement belongs to the Then part. So
            ' both unchecking chk_AnoniemTarief and the message happen only when chk_Nedeco
            ' becomes checked.
            If chk_Nedeco.Checked Then chk_AnoniemTarief.Checked = False : MessageBox.Show("De 30%-regeling is bijzonder." & Environment.NewLine & "Wij adviseren u de boodschap onderaan de slip in te vullen. Zie de tab EXTRA.", "30% regeling", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_Nedeco_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_Nedeco_Leave(sender As Object, e As EventArgs) Handles chk_Nedeco.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' The stored flag is the character at index 10 of Emp(58), which requires Emp(58) to
            ' be at least 11 characters long. A shorter string throws and ends up in the Catch.
            ' The whole check, prompt and restore-on-No sit on one single-line If, so the Exit Sub
            ' only runs when the user answers No.
            If Convert.ToInt32(chk_Nedeco.Checked) <> ConvertToInt32(Emp(58).Substring(10, 1)) AndAlso SlipCheck() AndAlso MessageBox.Show("U wijzigt 30%-regeling terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then chk_Nedeco.Checked = CBool(Emp(58).Substring(10, 1)) : Exit Sub
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_Nedeco_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of the artist handler: checking the athlete box zeroes and locks the artist fee
    ''' and clears both artist boxes. Unchecking it changes nothing.
    ''' </summary>
    Private Sub chk_SporterBuitenland_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SporterBuitenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            If chk_SporterBuitenland.Checked Then
                lgs_ArtiestGage.AddValue("0")
                lgs_ArtiestGage.Enabled = False
                ' Clearing chk_ArtiestBuitenland here triggers its CheckedChanged else-branch,
                ' which disables lgs_ArtiestGage again (already disabled on the line above).
                chk_ArtiestBuitenland.Checked = False
                chk_ArtiestBinnenland.Checked = False
                lgs_SporterBuitenlandGage.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_SporterBuitenland_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_SporterBuitenland_Leave(sender As Object, e As EventArgs) Handles chk_SporterBuitenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Uses the same change-and-payslip guard as the other status boxes, against Emp(79).
            If Convert.ToInt32(chk_SporterBuitenland.Checked) <> ConvertToInt32(Emp(79)) AndAlso SlipCheck() Then
                If MessageBox.Show("U wijzigt BEROEPSSPORTER BUITENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine & "Bij wijziging van deze status adviseren wij een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging doorzetten?", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    ' On No the box is put back to the value read from Emp(79).
                    chk_SporterBuitenland.Checked = ConvertToInt32(Emp(79)) <> 0
                    Exit Sub
                End If
            End If
            ' Unlike the foreign-artist case, Emp(94) and Emp(95) are not touched here. The user
            ' is only told to switch the insurances off by hand.
            If chk_SporterBuitenland.Checked Then MessageBox.Show("De beroepssporter met een overeenkomst van korte duur is in principe niet verzekerd voor de werknemersverzekeringen WE/WA/ZFW/WAO. " & Environment.NewLine & "U dient dit zelf uit te schakelen via de tab INSTELLINGEN.", "Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_SporterBuitenland_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Listboxes"

    Private Sub lst_BijzondereCategorien_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_BijzondereCategorien.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Skipped during form load so restoring a stored category does not pop up the warning.
            If FormLoad Then Exit Sub
            ' Any selection past the first entry shows the warning. Returning to index 0 is
            ' silent.
            If lst_BijzondereCategorien.SelectedIndex > 0 Then MessageBox.Show("Let op: wijzigt u deze instelling niet te lichtvaardig." & Environment.NewLine & "Standaard is 'niet van toepassing' goed." & Environment.NewLine & "Dit geldt ook voor vroegere arbeid en pensioenuitkeringen en 65+ers en DGA." & Environment.NewLine & "Als u dit wijzigt dan wordt minder loonheffing ingehouden en dient u zeker te zijn dat uw keuze correct is." & Environment.NewLine & Environment.NewLine & "Opmerking: Deze instelling gaat NIET over werknemersverzekeringen.", "Bijzondere categoriën voor de loonheffing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_BijzondereCategorien_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Ontslag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Ontslag.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Only index 1 changes VPCodeAard (to 3). Choosing any other entry afterwards leaves
            ' VPCodeAard at 3 rather than resetting it.
            If lst_Ontslag.SelectedIndex = 1 Then
                VPCodeAard = 3
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_Ontslag_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the raw selected index as text in Emp(90). With no selection, SelectedIndex is -1 and
    ''' "-1" is stored.
    ''' </summary>
    Private Sub lst_TabelPeriode_Leave(sender As Object, e As EventArgs) Handles lst_TabelPeriode.Leave
        Try
            ErBnaam = ""
            Fase = 0
            Emp(90) = lst_TabelPeriode.SelectedIndex.ToString
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelPeriode_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the scale-salary label to match the chosen period. For example, index 2 gives
    ''' "Schaalsalaris voltijd per 4wk".
    ''' </summary>
    Private Sub lst_TabelPeriode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_TabelPeriode.SelectedIndexChanged
        Dim Periode As String = ""
        Try
            ErBnaam = ""
            Fase = 0
            ' Indices outside 0 to 5, including -1 for no selection, leave Periode empty, so the
            ' label ends in "per ".
            If lst_TabelPeriode.SelectedIndex = 0 Then Periode = "maand"
            If lst_TabelPeriode.SelectedIndex = 1 Then Periode = "week"
            If lst_TabelPeriode.SelectedIndex = 2 Then Periode = "4wk"
            If lst_TabelPeriode.SelectedIndex = 3 Then Periode = "kw"
            If lst_TabelPeriode.SelectedIndex = 4 Then Periode = "dag"
            If lst_TabelPeriode.SelectedIndex = 5 Then Periode = "jaar"
            lbl_SchaalSalarisVolTijd.Text = "Schaalsalaris voltijd per " & Periode
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelPeriode_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

#End Region

#Region "LgsControls"

    Private Sub lgs_ReserveringPB_Leave(sender As Object, e As EventArgs) Handles lgs_ReserveringPB.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Fase is set to 4 only after Emp(93) has been written, so a Catch with Fase still 0
            ' means the read or the assignment failed.
            Emp(93) = lgs_ReserveringPB.GetalAsFormatted : Fase = 4
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_ReserveringPB_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LoonDagenWeek_Leave(sender As Object, e As EventArgs) Handles lgs_LoonDagenWeek.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Only the upper bound is checked here. For example, 6 is rejected and focus is sent
            ' back to the field, while 0 to 5 are accepted.
            If lgs_LoonDagenWeek.GetalAsInteger > 5 Then
                MessageBox.Show("Aantal dagen is 0, 1, 2, 3 ,4 of 5", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_LoonDagenWeek.Select()
                ' Exiting before the assignment keeps the previous Emp(92) value when the input is
                ' rejected.
                Exit Sub
            End If
            Emp(92) = lgs_LoonDagenWeek.GetalAsFormatted
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_LoonDagenWeek_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Comboboxes"

    ''' <summary>
    ''' Reacts to the chosen employment type: 3 gives an artist reminder, 4 runs the intern flow,
    ''' and 6 defaults the temp-agency phase. It then shows or hides the temp-agency fields. Skipped
    ''' during form load.
    ''' </summary>
    Private Sub cbo_DienstVerband_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_DienstVerband.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0
            If FormLoad Then Exit Sub
            If cbo_DienstVerband.SelectedIndex = 3 Then
                MessageBox.Show("U dient ook artiest in te stellen op de tab Fiscaal.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf cbo_DienstVerband.SelectedIndex = 4 Then
                ' On Yes, StagiaireInstellingenActies clears the matching insurance switches and
                ' ZW insurance is ticked. On No nothing is changed.
                If MessageBox.Show("Een stagiair die werkt op basis van een arbeidsovereenkomst is geen stagiair." & Environment.NewLine & "Een stagiair die geen reële beloning ontvangt, is alleen verzekerd voor de ZW." & Environment.NewLine & "Derhalve is geen premie WE, WA en WAO verschuldigd over het loon van een stagiair." & Environment.NewLine & "Wilt u dat SelnoDor deze inhoudingen nu uitzet?", "Stagiair", Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    StagiaireInstellingenActies()
                    chk_ZwVerzekerd.Checked = True
                    MessageBox.Show("Denkt u aan het eventueel uitzetten van inhoudingen op tab Pensioen en Sociaal Fonds?", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' Exit Sub runs whatever the answer, so for an intern the previous-intern notice
                ' and the temp-agency visibility block below are skipped. Those fields are hidden
                ' here first.
                lbl_uitzendFaseFZ.Visible = False
                cbo_UitzendFaseFZ.Visible = False
                lbl_UitzendRedenEindeFlexwerker.Visible = False
                cbo_UitzendRedenEindeFlexwerker.Visible = False
                Exit Sub
            ElseIf cbo_DienstVerband.SelectedIndex = 6 Then
                ' Preselects the second phase entry each time type 6 is chosen, replacing any
                ' earlier choice.
                cbo_UitzendFaseFZ.SelectedIndex = 1
            End If
            ' Emp(40) holds the stored employment type. Because index 4 exits above, this notice
            ' only appears when switching away from a stored value of 4.
            If Val(Emp(40)) = 4 Then MessageBox.Show("Deze werknemer stond op stagiair,." & Environment.NewLine & "Denkt u aan de tab instelling voor de werknemersverzekeringen-schakelaar?", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cbo_DienstVerband.SelectedIndex = 6 Then
                ' Outside the temp-agency sector, the two temp fields are moved just below the
                ' last placed control, one controlDistance apart. Labels sit 2 pixels lower to
                ' line up with their combo boxes. Inside the sector the designed positions are
                ' kept.
                If currentSector <> eSector.sectorUitzend Then
                    cbo_UitzendFaseFZ.Left = laatsteControlLeft
                    cbo_UitzendFaseFZ.Top = laatsteControlTop + controlDistance
                    lbl_uitzendFaseFZ.Left = laatsteLabelLeft
                    lbl_uitzendFaseFZ.Top = cbo_UitzendFaseFZ.Top + 2
                    cbo_UitzendRedenEindeFlexwerker.Left = cbo_UitzendFaseFZ.Left
                    cbo_UitzendRedenEindeFlexwerker.Top = cbo_UitzendFaseFZ.Top + controlDistance
                    lbl_UitzendRedenEindeFlexwerker.Left = laatsteLabelLeft
                    lbl_UitzendRedenEindeFlexwerker.Top = cbo_UitzendRedenEindeFlexwerker.Top + 2
                End If
                lbl_uitzendFaseFZ.Visible = True
                cbo_UitzendFaseFZ.Visible = True
                lbl_UitzendRedenEindeFlexwerker.Visible = True
                cbo_UitzendRedenEindeFlexwerker.Visible = True
            Else
                ' Every type other than 6 hides both temp-agency label/combo pairs, including
                ' types 3 and 4 selected earlier.
                lbl_uitzendFaseFZ.Visible = False
                cbo_UitzendFaseFZ.Visible = False
                lbl_UitzendRedenEindeFlexwerker.Visible = False
                cbo_UitzendRedenEindeFlexwerker.Visible = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cbo_DienstVerband_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Nothing happens without a selection. Otherwise the amount field is cleared first, so a pay
    ''' code already in use leaves it empty and unfocused.
    ''' </summary>
    Private Sub lst_LoonCodes_Click(sender As Object, e As EventArgs) Handles lst_LoonCodes.Click
        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodes.SelectedIndex <> -1 Then
                lgs_LoonCodeBedrag.Reset()
                'Check if LoonCode already in use (not deleted)
                If Not CheckIfLoonCodeGebruikt() Then
                    ' Only an unused pay code gets the default from GetDefaultBedrag. Focus then
                    ' moves to the amount so the user can adjust it right away.
                    lgs_LoonCodeBedrag.AddValue(GetDefaultBedrag())
                    lgs_LoonCodeBedrag.Select()
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_Click"
            ErPres()
        End Try
    End Sub

#End Region

#End Region

End Class
