Imports System.Windows.Forms
Imports LogiSal.GeneralFunctions
Imports LS_WerkNemer.WerknemerGeneral

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the social tab for currentSector, then fills every field from Emp,
    ''' sociaalInformatie and olpInformatie, and finally adds temp-worker and construction rows when
    ''' the employment-relation value is "6". Layout has to come first, because the later blocks
    ''' place their rows from the laatste* position the Select leaves behind.
    ''' </summary>
    Private Sub SetTabSociaal()
        Try
            ' ErBnaam is cleared and Fase reset to 0 at the start, so neither keeps a value from
            ' an earlier call.
            ErBnaam = ""
            Fase = 0

            Dim labelLinks As Integer = Me.lbl_AardArbeidsVerhouding.Left
            Dim controlLinks As Integer = Me.cbo_DienstVerband.Left
            ' Fixed pixel coordinates of a second column to the right of the normal label and
            ' control columns. The construction layout uses it as the next free slot, and the
            ' pension relation number for a "6" employee with a construction agreement is placed
            ' there.
            Dim labelLinksColland As Integer = 423
            Dim controlLinksColland As Integer = 525

            ' Each sector branch stacks its rows under the cbo_NietMeenemenOlp row, one
            ' controlDistance apart. Labels chain from the label above them and controls from the
            ' control above them, so the two columns move together. Only the Else branch hides the
            ' other sectors' controls.
            Select Case currentSector
                Case eSector.sectorBouw, eSector.sectorBouwAfbouw
                    Me.lbl_BouwCaoCode.Left = labelLinks
                    ' Worked example: with cbo_NietMeenemenOlp.Top = 200 and controlDistance = 25,
                    ' the construction rows land at 225, 250, 275, 300, 325, 350 and 375, the last
                    ' being the pension relation number.
                    Me.lbl_BouwCaoCode.Top = Me.lbl_NietMeenemenOlp.Top + controlDistance
                    Me.cbo_BouwCao.Left = controlLinks
                    Me.cbo_BouwCao.Top = Me.cbo_NietMeenemenOlp.Top + controlDistance

                    Me.lbl_BouwBeroepsCode.Left = labelLinks
                    Me.lbl_BouwBeroepsCode.Top = Me.lbl_BouwCaoCode.Top + controlDistance
                    Me.lgs_BouwBeroepsCode.Left = controlLinks
                    Me.lgs_BouwBeroepsCode.Top = Me.cbo_BouwCao.Top + controlDistance

                    Me.lbl_BouwVerbijzonderingIkvCode.Left = labelLinks
                    Me.lbl_BouwVerbijzonderingIkvCode.Top = Me.lbl_BouwBeroepsCode.Top + controlDistance
                    Me.cbo_BouwVerbijzonderingIkvCode.Left = controlLinks
                    Me.cbo_BouwVerbijzonderingIkvCode.Top = Me.lgs_BouwBeroepsCode.Top + controlDistance

                    Me.lbl_BouwGemoedsbezwaarde.Left = labelLinks
                    Me.lbl_BouwGemoedsbezwaarde.Top = Me.lbl_BouwVerbijzonderingIkvCode.Top + controlDistance
                    Me.cbo_BouwGemoedsBezwaarde.Left = controlLinks
                    Me.cbo_BouwGemoedsBezwaarde.Top = Me.cbo_BouwVerbijzonderingIkvCode.Top + controlDistance

                    Me.lbl_BouwIndividueleVrijstelling.Left = labelLinks
                    Me.lbl_BouwIndividueleVrijstelling.Top = Me.lbl_BouwGemoedsbezwaarde.Top + controlDistance
                    Me.cbo_BouwIndividueleVrijstelling.Left = controlLinks
                    Me.cbo_BouwIndividueleVrijstelling.Top = Me.cbo_BouwGemoedsBezwaarde.Top + controlDistance

                    Me.lbl_BouwSoortLoon.Left = labelLinks
                    Me.lbl_BouwSoortLoon.Top = Me.lbl_BouwIndividueleVrijstelling.Top + controlDistance
                    Me.cbo_BouwSoortLoon.Left = controlLinks
                    Me.cbo_BouwSoortLoon.Top = Me.cbo_BouwIndividueleVrijstelling.Top + controlDistance

                    Me.lbl_BouwRelatieNummerPensioen.Left = labelLinks
                    Me.lbl_BouwRelatieNummerPensioen.Top = Me.lbl_BouwSoortLoon.Top + controlDistance
                    Me.txt_BouwRelatieNummerPensioen.Left = controlLinks
                    Me.txt_BouwRelatieNummerPensioen.Top = Me.cbo_BouwSoortLoon.Top + controlDistance

                    ' For construction the first column is already full, so the next free slot is
                    ' set to the top of the second column, level with cbo_DienstVerband. A "6"
                    ' employee's temp-worker rows then start one controlDistance below that row in
                    ' the second column.
                    laatsteLabelLeft = labelLinksColland
                    laatsteControlLeft = controlLinksColland
                    laatsteControlTop = Me.cbo_DienstVerband.Top

                    Me.lbl_BouwCaoCode.Visible = True
                    Me.cbo_BouwCao.Visible = True
                    Me.lbl_BouwBeroepsCode.Visible = True
                    Me.lgs_BouwBeroepsCode.Visible = True
                    Me.lbl_BouwVerbijzonderingIkvCode.Visible = True
                    Me.cbo_BouwVerbijzonderingIkvCode.Visible = True
                    Me.lbl_BouwGemoedsbezwaarde.Visible = True
                    Me.cbo_BouwGemoedsBezwaarde.Visible = True
                    Me.lbl_BouwIndividueleVrijstelling.Visible = True
                    Me.cbo_BouwIndividueleVrijstelling.Visible = True
                    Me.lbl_BouwSoortLoon.Visible = True
                    Me.cbo_BouwSoortLoon.Visible = True
                    Me.lbl_BouwRelatieNummerPensioen.Visible = True
                    Me.txt_BouwRelatieNummerPensioen.Visible = True

                Case eSector.sectorArchitect
                    ' Only the IKV row is placed here, relative to lbl_BouwBeroepsCode and
                    ' lgs_BouwBeroepsCode, which this branch does not move. It therefore lands
                    ' below wherever those controls currently sit. The laatste* values are left as
                    ' they were.
                    Me.lbl_BouwVerbijzonderingIkvCode.Left = labelLinks
                    Me.lbl_BouwVerbijzonderingIkvCode.Top = Me.lbl_BouwBeroepsCode.Top + controlDistance
                    Me.cbo_BouwVerbijzonderingIkvCode.Left = controlLinks
                    Me.cbo_BouwVerbijzonderingIkvCode.Top = Me.lgs_BouwBeroepsCode.Top + controlDistance

                    Me.lbl_BouwVerbijzonderingIkvCode.Visible = True
                    Me.cbo_BouwVerbijzonderingIkvCode.Visible = True

                Case eSector.sectorSchoonmaak
                    Me.lbl_SchoonmaakCao.Left = labelLinks
                    Me.lbl_SchoonmaakCao.Top = Me.lbl_NietMeenemenOlp.Top + controlDistance
                    Me.cbo_SchoonmaakCao.Left = controlLinks
                    Me.cbo_SchoonmaakCao.Top = Me.cbo_NietMeenemenOlp.Top + controlDistance

                    Me.lbl_SchoonmaakBeroepsCode.Left = labelLinks
                    Me.lbl_SchoonmaakBeroepsCode.Top = Me.lbl_SchoonmaakCao.Top + controlDistance
                    Me.lgs_SchoonmaakBeroepsCode.Left = controlLinks
                    Me.lgs_SchoonmaakBeroepsCode.Top = Me.cbo_SchoonmaakCao.Top + controlDistance

                    Me.lbl_SchoonmaakOlpCode.Left = labelLinks
                    Me.lbl_SchoonmaakOlpCode.Top = Me.lbl_SchoonmaakBeroepsCode.Top + controlDistance
                    Me.cbo_SchoonmaakOlpCode.Left = controlLinks
                    Me.cbo_SchoonmaakOlpCode.Top = Me.lgs_SchoonmaakBeroepsCode.Top + controlDistance

                    Me.lbl_SchoonmaakRelatieNummerPensioen.Left = labelLinks
                    Me.lbl_SchoonmaakRelatieNummerPensioen.Top = Me.lbl_SchoonmaakOlpCode.Top + controlDistance
                    Me.txt_SchoonmaakRelatieNummerPensioen.Left = controlLinks
                    Me.txt_SchoonmaakRelatieNummerPensioen.Top = Me.cbo_SchoonmaakOlpCode.Top + controlDistance

                    ' laatsteControlTop is taken from the pension relation number box, the last
                    ' row placed in this branch.
                    laatsteLabelLeft = labelLinks
                    laatsteControlLeft = controlLinks
                    laatsteControlTop = Me.txt_SchoonmaakRelatieNummerPensioen.Top

                    Me.lbl_SchoonmaakCao.Visible = True
                    Me.cbo_SchoonmaakCao.Visible = True
                    Me.lbl_SchoonmaakBeroepsCode.Visible = True
                    Me.lgs_SchoonmaakBeroepsCode.Visible = True
                    Me.lbl_SchoonmaakOlpCode.Visible = True
                    Me.cbo_SchoonmaakOlpCode.Visible = True
                    Me.lbl_SchoonmaakRelatieNummerPensioen.Visible = True
                    Me.txt_SchoonmaakRelatieNummerPensioen.Visible = True

                Case eSector.sectorAgrarisch
                    Me.lbl_AgrarischCaoCode.Left = labelLinks
                    Me.lbl_AgrarischCaoCode.Top = Me.lbl_NietMeenemenOlp.Top + controlDistance
                    Me.cbo_AgrarischCaoCode.Left = controlLinks
                    Me.cbo_AgrarischCaoCode.Top = Me.cbo_NietMeenemenOlp.Top + controlDistance

                    Me.lbl_AgrarischCodeColland.Left = labelLinks
                    Me.lbl_AgrarischCodeColland.Top = Me.lbl_AgrarischCaoCode.Top + controlDistance
                    Me.cbo_AgrarischCodeColland.Left = controlLinks
                    Me.cbo_AgrarischCodeColland.Top = Me.cbo_AgrarischCaoCode.Top + controlDistance

                    ' The next free slot is set to the row just below the agricultural code.
                    laatsteLabelLeft = labelLinks
                    laatsteControlLeft = controlLinks
                    laatsteControlTop = Me.cbo_AgrarischCodeColland.Top

                    Me.lbl_AgrarischCaoCode.Visible = True
                    Me.cbo_AgrarischCaoCode.Visible = True
                    Me.lbl_AgrarischCodeColland.Visible = True
                    Me.cbo_AgrarischCodeColland.Visible = True

                Case eSector.sectorDetailHandel
                    Me.lbl_DetailHandelBeroepsCode.Left = labelLinks
                    Me.lbl_DetailHandelBeroepsCode.Top = Me.lbl_NietMeenemenOlp.Top + controlDistance
                    Me.lgs_DetailHandelBeroepsCode.Left = controlLinks
                    Me.lgs_DetailHandelBeroepsCode.Top = Me.cbo_NietMeenemenOlp.Top + controlDistance

                    Me.lbl_DetailHandelRelatieNummerPensioen.Left = labelLinks
                    Me.lbl_DetailHandelRelatieNummerPensioen.Top = Me.lbl_DetailHandelBeroepsCode.Top + controlDistance
                    Me.txt_DetailHandelRelatieNummerPensioen.Left = controlLinks
                    Me.txt_DetailHandelRelatieNummerPensioen.Top = Me.lgs_DetailHandelBeroepsCode.Top + controlDistance

                    ' As in the other branches, the next free slot follows the last control
                    ' placed, here the retail pension relation number.
                    laatsteLabelLeft = labelLinks
                    laatsteControlLeft = controlLinks
                    laatsteControlTop = Me.txt_DetailHandelRelatieNummerPensioen.Top

                    Me.lbl_DetailHandelBeroepsCode.Visible = True
                    Me.lgs_DetailHandelBeroepsCode.Visible = True
                    Me.lbl_DetailHandelRelatieNummerPensioen.Visible = True
                    Me.txt_DetailHandelRelatieNummerPensioen.Visible = True

                Case eSector.sectorUitzend
                    Me.lbl_uitzendFaseFZ.Left = labelLinks
                    Me.lbl_uitzendFaseFZ.Top = Me.lbl_NietMeenemenOlp.Top + controlDistance
                    Me.cbo_UitzendFaseFZ.Left = controlLinks
                    Me.cbo_UitzendFaseFZ.Top = Me.cbo_NietMeenemenOlp.Top + controlDistance

                    Me.lbl_UitzendRedenEindeFlexwerker.Left = labelLinks
                    Me.lbl_UitzendRedenEindeFlexwerker.Top = Me.lbl_uitzendFaseFZ.Top + controlDistance
                    Me.cbo_UitzendRedenEindeFlexwerker.Left = controlLinks
                    Me.cbo_UitzendRedenEindeFlexwerker.Top = Me.cbo_UitzendFaseFZ.Top + controlDistance

                    ' For the temp-staffing sector the phase and end-reason rows are already in
                    ' the first column, so the later "6" block does not move them again.
                    laatsteLabelLeft = labelLinks
                    laatsteControlLeft = controlLinks
                    laatsteControlTop = Me.cbo_UitzendRedenEindeFlexwerker.Top

                    Me.lbl_uitzendFaseFZ.Visible = True
                    Me.cbo_UitzendFaseFZ.Visible = True
                    Me.lbl_UitzendRedenEindeFlexwerker.Visible = True
                    Me.cbo_UitzendRedenEindeFlexwerker.Visible = True

                Case Else
                    Me.lbl_BouwCaoCode.Visible = False
                    Me.cbo_BouwCao.Visible = False
                    Me.lbl_BouwBeroepsCode.Visible = False
                    Me.lgs_BouwBeroepsCode.Visible = False
                    Me.lbl_BouwVerbijzonderingIkvCode.Visible = False
                    Me.cbo_BouwVerbijzonderingIkvCode.Visible = False
                    Me.lbl_BouwGemoedsbezwaarde.Visible = False
                    Me.cbo_BouwGemoedsBezwaarde.Visible = False
                    Me.lbl_BouwIndividueleVrijstelling.Visible = False
                    Me.cbo_BouwIndividueleVrijstelling.Visible = False
                    Me.lbl_BouwSoortLoon.Visible = False
                    Me.cbo_BouwSoortLoon.Visible = False
                    Me.lbl_BouwRelatieNummerPensioen.Visible = False
                    Me.txt_BouwRelatieNummerPensioen.Visible = False

                    Me.lbl_SchoonmaakCao.Visible = False
                    Me.cbo_SchoonmaakCao.Visible = False
                    Me.lbl_SchoonmaakBeroepsCode.Visible = False
                    Me.lgs_SchoonmaakBeroepsCode.Visible = False
                    Me.lbl_SchoonmaakOlpCode.Visible = False
                    Me.cbo_SchoonmaakOlpCode.Visible = False
                    Me.lbl_SchoonmaakRelatieNummerPensioen.Visible = False
                    Me.txt_SchoonmaakRelatieNummerPensioen.Visible = False

                    Me.lbl_AgrarischCaoCode.Visible = False
                    Me.cbo_AgrarischCaoCode.Visible = False
                    Me.lbl_AgrarischCodeColland.Visible = False
                    Me.cbo_AgrarischCodeColland.Visible = False

                    Me.lbl_DetailHandelBeroepsCode.Visible = False
                    Me.lgs_DetailHandelBeroepsCode.Visible = False
                    Me.lbl_DetailHandelRelatieNummerPensioen.Visible = False
                    Me.txt_DetailHandelRelatieNummerPensioen.Visible = False

                    Me.lbl_uitzendFaseFZ.Visible = False
                    Me.cbo_UitzendFaseFZ.Visible = False
                    Me.lbl_UitzendRedenEindeFlexwerker.Visible = False
                    Me.cbo_UitzendRedenEindeFlexwerker.Visible = False

                    ' With no sector-specific rows, the next free slot is the cbo_NietMeenemenOlp
                    ' row itself.
                    laatsteLabelLeft = labelLinks
                    laatsteControlLeft = controlLinks
                    laatsteControlTop = Me.cbo_NietMeenemenOlp.Top
            End Select

            ' The IKV specification row is shown for SectorID "035" or when SectorGrBlPl is set,
            ' whatever the sector branch did. This is an exact string comparison, so "35" does not
            ' match here, although it does match the numeric test further down.
            If SectorID = "035" Or SectorGrBlPl Then
                Me.lbl_BouwVerbijzonderingIkvCode.Visible = True
                Me.cbo_BouwVerbijzonderingIkvCode.Visible = True
            End If


            ' Fase moves through the marker values 0, 34, 35 and 836 as the method proceeds, so
            ' its value shows which stretch was running when a step fails.
            Fase = 34

            ' Oude holds this marker while the combo boxes are being filled. Each SelectedIndex
            ' assignment that follows raises that control's selection-change event during the
            ' marker.
            Oude = "vanstart"

            ' The stored value is used as an index only when it is below the item count. For
            ' example, with 7 items "6" selects the seventh entry, while "7" leaves the current
            ' selection unchanged.
            If Val(Emp(40)) < cbo_DienstVerband.Items.Count Then cbo_DienstVerband.SelectedIndex = ConvertToInt32(Emp(40))

            ' These indexes are assigned without a range check. A value outside -1 to Count-1
            ' makes WinForms throw ArgumentOutOfRangeException, which jumps to the Catch and skips
            ' the rest of the filling.
            Fase = 35

            ' Socialeinformatie
            Me.cbo_InvloedVerzekeringsPlicht.SelectedIndex = sociaalInformatie.invloedVerzekeringsPlicht
            Me.cbo_ContractsDuur.SelectedIndex = sociaalInformatie.contractDuur
            Me.cbo_CodeLagerLoon.SelectedIndex = sociaalInformatie.codeLagerLoon
            Me.cbo_ArbeidsPatroon.SelectedIndex = sociaalInformatie.arbeidsPatroon
            Me.cbo_NietMeenemenOlp.SelectedIndex = sociaalInformatie.nietMeenemenOlp

            ' The agreement text set here is tested further down for the "10" prefix, so it must
            ' be assigned before those checks.
            Me.cbo_Cao.Text = Emp(45)

            ' Only the fields of the current sector are filled from olpInformatie. Emp(49), the
            ' pension relation number, goes to a different text box for each sector and to
            ' txt_RelanPensRelNr when no sector branch applies.
            Fase = 836

            ' olpInformatie
            If (currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw) Then
                Me.cbo_BouwCao.SelectedIndex = GetIndex(olpInformatie.caoCode, Me.cbo_BouwCao)
                Me.lgs_BouwBeroepsCode.AddValue(olpInformatie.beroepenCode)
                Me.txt_BouwRelatieNummerPensioen.Text = Emp(49)
            ElseIf currentSector = eSector.sectorDetailHandel Then
                Me.lgs_DetailHandelBeroepsCode.AddValue(olpInformatie.beroepenCode)
                Me.txt_DetailHandelRelatieNummerPensioen.Text = Emp(49)
            ElseIf currentSector = eSector.sectorSchoonmaak Then
                Me.cbo_SchoonmaakCao.SelectedIndex = GetIndex(olpInformatie.caoCode, Me.cbo_SchoonmaakCao)
                Me.lgs_SchoonmaakBeroepsCode.AddValue(olpInformatie.beroepenCode)
                Me.txt_SchoonmaakRelatieNummerPensioen.Text = Emp(49)
                Me.cbo_SchoonmaakOlpCode.SelectedIndex = GetIndex(olpInformatie.olpCode, Me.cbo_SchoonmaakOlpCode)
            ElseIf currentSector = eSector.sectorAgrarisch Then
                Me.cbo_AgrarischCaoCode.SelectedIndex = GetIndex(olpInformatie.caoCode, cbo_AgrarischCaoCode)
                ' The agricultural code comes from sociaalInformatie as a direct index, unlike the
                ' agreement code, which goes through GetIndex.
                Me.cbo_AgrarischCodeColland.SelectedIndex = sociaalInformatie.codeCollandAgrarisch
            ElseIf currentSector = eSector.sectorUitzend Then
                ' The temp-worker phase index comes from Emp(42), not from sociaalInformatie.
                Me.cbo_UitzendFaseFZ.SelectedIndex = ConvertToInt32(Emp(42))
                Me.cbo_UitzendRedenEindeFlexwerker.SelectedIndex = sociaalInformatie.CodeRedenEindeFlexwerker
                ' A temp-staffing employee whose agreement text starts with "10" also gets the
                ' construction fields filled. The "" & prefix turns a Nothing text into an empty
                ' string. A text shorter than two characters does not match the prefix.
                If "" & Me.cbo_Cao.Text <> "" Then
                    If Me.cbo_Cao.Text.StartsWith("10") Then ' Bouw
                        Me.cbo_BouwCao.SelectedIndex = GetIndex(olpInformatie.caoCode, cbo_BouwCao)
                        Me.txt_BouwRelatieNummerPensioen.Text = Emp(49)
                        Me.lgs_BouwBeroepsCode.AddValue(olpInformatie.beroepenCode)
                    End If
                End If
            Else
                Me.txt_RelanPensRelNr.Text = Emp(49)
            End If

            ' The construction-related values from here to the care occupation code are assigned
            ' for every sector, whether or not their controls are visible.
            Me.cbo_BouwVerbijzonderingIkvCode.SelectedIndex = GetIndexIkvCode(olpInformatie.verbijzonderingIkvCode)

            Me.cbo_BouwGemoedsBezwaarde.SelectedItem = ConvertToJaNee(olpInformatie.gemoedsBezwaard)
            Me.cbo_BouwIndividueleVrijstelling.SelectedItem = ConvertToJaNee(olpInformatie.individueleVrijstelling)
            Me.cbo_BouwSoortLoon.SelectedIndex = olpInformatie.soortLoonCode
            Me.txt_PolisNummer.Text = Emp(47)
            Me.txt_CodeBeroepZorg.Text = Emp(48)

            ' Val makes this a numeric test, so both "35" and "035" show the care occupation code,
            ' while any other SectorID hides it.
            If Val(SectorID) = 35 Then
                Me.txt_CodeBeroepZorg.Visible = True
                Me.lbl_CodeBroepZorg.Visible = True
            Else
                Me.txt_CodeBeroepZorg.Visible = False
                Me.lbl_CodeBroepZorg.Visible = False
            End If

            ' These six controls are hidden here after the sector layout, so their final
            ' visibility is decided by these lines and not by the Select above.
            Me.txt_DetailHandelRelatieNummerPensioen.Visible = False
            Me.lbl_DetailHandelRelatieNummerPensioen.Visible = False
            Me.txt_SchoonmaakRelatieNummerPensioen.Visible = False
            Me.lbl_SchoonmaakRelatieNummerPensioen.Visible = False
            Me.txt_RelanPensRelNr.Visible = False
            Me.lbl_RelanPensRelNr.Visible = False

            ' Exact string comparison on the same Emp(40) value that chose the employment-relation
            ' entry. "06" or " 6" would not enter this block.
            If Emp(40) = "6" Then

                ' Outside the temp-staffing sector, the phase and end-reason rows go to the next
                ' free slot. Each label sits 2 pixels below its combo. Worked example: with
                ' laatsteControlTop = 300 and controlDistance = 25, the phase combo lands at 325
                ' and its label at 327, and the end-reason combo at 350 and its label at 352.
                If currentSector <> eSector.sectorUitzend Then
                    Me.cbo_UitzendFaseFZ.Left = laatsteControlLeft
                    Me.cbo_UitzendFaseFZ.Top = laatsteControlTop + controlDistance
                    Me.lbl_uitzendFaseFZ.Left = laatsteLabelLeft
                    Me.lbl_uitzendFaseFZ.Top = Me.cbo_UitzendFaseFZ.Top + 2

                    Me.cbo_UitzendRedenEindeFlexwerker.Left = Me.cbo_UitzendFaseFZ.Left
                    Me.cbo_UitzendRedenEindeFlexwerker.Top = Me.cbo_UitzendFaseFZ.Top + controlDistance
                    Me.lbl_UitzendRedenEindeFlexwerker.Left = laatsteLabelLeft
                    Me.lbl_UitzendRedenEindeFlexwerker.Top = Me.cbo_UitzendRedenEindeFlexwerker.Top + 2

                    ' The next free slot moves to the end-reason row, so the construction rows
                    ' below stack under it instead of overlapping it.
                    laatsteLabelLeft = Me.lbl_UitzendRedenEindeFlexwerker.Left
                    laatsteControlLeft = Me.cbo_UitzendRedenEindeFlexwerker.Left
                    laatsteControlTop = Me.cbo_UitzendRedenEindeFlexwerker.Top
                End If

                Me.lbl_uitzendFaseFZ.Visible = True
                Me.cbo_UitzendFaseFZ.Visible = True
                Me.lbl_UitzendRedenEindeFlexwerker.Visible = True
                Me.cbo_UitzendRedenEindeFlexwerker.Visible = True

                ' Same "10" prefix test as above. Here it decides the layout and visibility of the
                ' construction rows for a "6" employee in any sector.
                If "" & Me.cbo_Cao.Text <> "" Then
                    If Me.cbo_Cao.Text.StartsWith("10") Then ' Bouw
                        Me.lbl_BouwCaoCode.Left = laatsteLabelLeft
                        ' Continuing the example, with the end-reason combo at 350, the agreement
                        ' combo lands at 375 and its label at 377. The following rows chain one
                        ' controlDistance apart, as in the sector layout.
                        Me.lbl_BouwCaoCode.Top = laatsteControlTop + controlDistance + 2
                        Me.cbo_BouwCao.Left = laatsteControlLeft
                        Me.cbo_BouwCao.Top = laatsteControlTop + controlDistance

                        Me.lbl_BouwBeroepsCode.Left = laatsteLabelLeft
                        Me.lbl_BouwBeroepsCode.Top = Me.lbl_BouwCaoCode.Top + controlDistance
                        Me.lgs_BouwBeroepsCode.Left = laatsteControlLeft
                        Me.lgs_BouwBeroepsCode.Top = Me.cbo_BouwCao.Top + controlDistance

                        Me.lbl_BouwVerbijzonderingIkvCode.Left = laatsteLabelLeft
                        Me.lbl_BouwVerbijzonderingIkvCode.Top = Me.lbl_BouwBeroepsCode.Top + controlDistance
                        Me.cbo_BouwVerbijzonderingIkvCode.Left = laatsteControlLeft
                        Me.cbo_BouwVerbijzonderingIkvCode.Top = Me.lgs_BouwBeroepsCode.Top + controlDistance

                        Me.lbl_BouwGemoedsbezwaarde.Left = laatsteLabelLeft
                        Me.lbl_BouwGemoedsbezwaarde.Top = Me.lbl_BouwVerbijzonderingIkvCode.Top + controlDistance
                        Me.cbo_BouwGemoedsBezwaarde.Left = laatsteControlLeft
                        Me.cbo_BouwGemoedsBezwaarde.Top = Me.cbo_BouwVerbijzonderingIkvCode.Top + controlDistance

                        Me.lbl_BouwIndividueleVrijstelling.Left = laatsteLabelLeft
                        Me.lbl_BouwIndividueleVrijstelling.Top = Me.lbl_BouwGemoedsbezwaarde.Top + controlDistance
                        Me.cbo_BouwIndividueleVrijstelling.Left = laatsteControlLeft
                        Me.cbo_BouwIndividueleVrijstelling.Top = Me.cbo_BouwGemoedsBezwaarde.Top + controlDistance

                        Me.lbl_BouwSoortLoon.Left = laatsteLabelLeft
                        Me.lbl_BouwSoortLoon.Top = Me.lbl_BouwIndividueleVrijstelling.Top + controlDistance
                        Me.cbo_BouwSoortLoon.Left = laatsteControlLeft
                        Me.cbo_BouwSoortLoon.Top = Me.cbo_BouwIndividueleVrijstelling.Top + controlDistance

                        ' The pension relation number does not follow the chain. It goes to the
                        ' second column at the height of lbl_AardArbeidsVerhouding, with the text
                        ' box 2 pixels above its label.
                        Me.lbl_BouwRelatieNummerPensioen.Left = labelLinksColland
                        Me.lbl_BouwRelatieNummerPensioen.Top = Me.lbl_AardArbeidsVerhouding.Top
                        Me.txt_BouwRelatieNummerPensioen.Left = controlLinksColland
                        Me.txt_BouwRelatieNummerPensioen.Top = Me.lbl_BouwRelatieNummerPensioen.Top - 2

                        Me.lbl_BouwCaoCode.Visible = True
                        Me.cbo_BouwCao.Visible = True
                        Me.lbl_BouwBeroepsCode.Visible = True
                        Me.lgs_BouwBeroepsCode.Visible = True
                        Me.lbl_BouwVerbijzonderingIkvCode.Visible = True
                        Me.cbo_BouwVerbijzonderingIkvCode.Visible = True
                        Me.lbl_BouwGemoedsbezwaarde.Visible = True
                        Me.cbo_BouwGemoedsBezwaarde.Visible = True
                        Me.lbl_BouwIndividueleVrijstelling.Visible = True
                        Me.cbo_BouwIndividueleVrijstelling.Visible = True
                        Me.lbl_BouwSoortLoon.Visible = True
                        Me.cbo_BouwSoortLoon.Visible = True
                        Me.lbl_BouwRelatieNummerPensioen.Visible = True
                        Me.txt_BouwRelatieNummerPensioen.Visible = True
                    Else
                        ' When the agreement text does not start with "10", all construction rows
                        ' are hidden. This overrides what the construction branch of the Select
                        ' showed, even in the construction sector.
                        Me.lbl_BouwCaoCode.Visible = False
                        Me.cbo_BouwCao.Visible = False
                        Me.lbl_BouwBeroepsCode.Visible = False
                        Me.lgs_BouwBeroepsCode.Visible = False
                        Me.lbl_BouwVerbijzonderingIkvCode.Visible = False
                        Me.cbo_BouwVerbijzonderingIkvCode.Visible = False
                        Me.lbl_BouwGemoedsbezwaarde.Visible = False
                        Me.cbo_BouwGemoedsBezwaarde.Visible = False
                        Me.lbl_BouwIndividueleVrijstelling.Visible = False
                        Me.cbo_BouwIndividueleVrijstelling.Visible = False
                        Me.lbl_BouwSoortLoon.Visible = False
                        Me.cbo_BouwSoortLoon.Visible = False
                        Me.lbl_BouwRelatieNummerPensioen.Visible = False
                        Me.txt_BouwRelatieNummerPensioen.Visible = False
                    End If
                End If
            End If
            ' BouwCaoActies runs only for a new employee in sectorBouw. sectorBouwAfbouw does not
            ' trigger it, and an exception earlier in the Try skips it.
            If NweEmp And currentSector = eSector.sectorBouw Then BouwCaoActies()
        Catch ex As System.Exception
            ' ErModule names this method before ErPres is called, and none of the steps after the
            ' failing one run.
            ErModule = "frm_Werknemer - SetTabSociaal"
            ErPres()
        End Try
    End Sub
End Class
