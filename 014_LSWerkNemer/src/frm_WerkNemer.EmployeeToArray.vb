Imports LogiSalDataClasses
Imports LogiSal.GeneralFunctions
Imports LogiSalCustomControls

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form


#Region "Storing"
    ''' <summary>
    ''' Builds a new employee record from the edit form and merges it into the stored one. It first
    ''' copies all 211 slots of Emp into the scratch array TydEmp and calls the reservation and
    ''' totals helpers. Then it overwrites the slots it owns from the controls: text as typed, dates
    ''' through DatumAsForFile, numbers through GetalAsFormatted, and check boxes as "0"/"1" digits
    ''' packed into fixed-width flag strings. A final loop copies only the slots that differ back
    ''' into Emp and sets Changed. Emp is touched only in that last loop, so an exception earlier
    ''' leaves the stored record as it was.
    ''' </summary>
    Private Sub EmployeeToArray()
        Try
            Dim ff As String
            ' ErBnaam is set to a label and the control text before each date conversion and
            ' cleared afterwards, so when an exception is raised it still names the field being
            ' processed.
            ErBnaam = ""
            Fase = 0
            ' Fase holds the stage reached (653, 654, 655), so after a failure its value shows how
            ' far the method got.
            Fase = 653
            ' Copying every slot first means any index this method does not assign keeps its
            ' stored value, so the final comparison sees no change there; the arrays are used from
            ' index 1, not 0.
            For i As Integer = 1 To 211
                TydEmp(i) = Emp(i)
            Next
            Fase = 654
            ' These helpers run after the copy and before the form fields are written, so any slot
            ' assigned further down overrides whatever they put there.
            EmployeeReserveringenToArray()
            EmployeeTotalenToArray()

            Fase = 655
            TydEmp(1) = AddCharToString(txt_AchterNaam.Text, " ", 36)
            TydEmp(2) = txt_VoorLetters.Text
            ' Initials are padded to 10 characters so the prefix starts at position 11; initials
            ' longer than 10 get no padding and push the prefix right.
            While TydEmp(2).Length < 10
                TydEmp(2) &= " "
            End While
            TydEmp(2) &= txt_VoorVoegsel.Text
            TydEmp(3) = txt_Straat.Text
            TydEmp(4) = txt_HuisNummer.Text
            TydEmp(5) = txt_Postcode.Text
            TydEmp(6) = txt_PlaatsNaam.Text
            TydEmp(7) = cbo_Woonland.Text
            TydEmp(8) = txt_TelefoonNummer.Text
            TydEmp(9) = lgs_BsnNummer.BsnNummerAsForFile

            ErBnaam = "Geboortedatum " & lgs_GeboorteDatum.Text
            TydEmp(10) = lgs_GeboorteDatum.DatumAsForFile

            ' An empty selection is forced to index 0 on the control itself, so saving also
            ' changes what the form shows.
            If cbo_BurgerlijkeStaat.SelectedIndex = -1 Then cbo_BurgerlijkeStaat.SelectedIndex = 0
            ff = "O"
            If cbo_MV.SelectedIndex = 1 Then
                ff = "M"
            ElseIf cbo_MV.SelectedIndex = 2 Then
                ff = "V"
            Else
                ff = "O"
            End If
            ' Marital status index, gender letter and nationality text are joined. For example,
            ' index 2 with cbo_MV index 2 and nationality "NL" gives "2VNL"; any other gender
            ' index, including none, gives "O".
            TydEmp(11) = CStr(cbo_BurgerlijkeStaat.SelectedIndex) & ff & cbo_Nationaliteit.Text

            TydEmp(13) = txt_Beroep.Text
            ErBnaam = "DdInDienst " & lgs_DatumInDienst.Text
            TydEmp(14) = lgs_DatumInDienst.DatumAsForFile
            ErBnaam = "DdEindContract " & lgs_DatumEindContract.Text
            TydEmp(15) = lgs_DatumEindContract.DatumAsForFile

            If cbo_Afdeling.SelectedIndex = -1 Then cbo_Afdeling.SelectedIndex = 0
            ' The department is stored 1-based: index 4 becomes "5", which is brought to width 2
            ' by AddCharToString with LeftPlaceValue.
            TydEmp(17) = AddCharToString((cbo_Afdeling.SelectedIndex + 1).ToString(), " ", 2, LogiSal.GeneralFunctions.StartPosition.LeftPlaceValue)
            If lst_Ontslag.SelectedIndex = -1 Then lst_Ontslag.SelectedIndex = 0
            ' Dismissal reason is the raw list index; like the department, an empty selection is
            ' first forced to 0 on the control.
            TydEmp(18) = lst_Ontslag.SelectedIndex.ToString()
            ErBnaam = "DdUitDienst " & lgs_DatumUitDienst.Text
            TydEmp(19) = lgs_DatumUitDienst.DatumAsForFile

            TydEmp(20) = txt_Boodschap.Text.Trim
            TydEmp(22) = txt_BGOmschrijving.Text
            TydEmp(23) = txt_BGWaarde.Text
            TydEmp(24) = txt_BoodschapSlip.Text

            ' Both branches yield two characters with a leading space: " 1" when checked and " 0"
            ' otherwise.
            If chk_WnOverslaan.Checked Then
                TydEmp(25) = " " & Convert.ToString(Convert.ToInt32(chk_WnOverslaan.Checked))
            Else
                TydEmp(25) = " 0"
            End If
            TydEmp(26) = txt_Email.Text
            TydEmp(28) = txt_IdentiteitsBewijs.Text
            ' Each bank slot is a fixed layout: account 34, BIC 11, description 31, print flag 1,
            ' beneficiary 20, place 22, wage code 3, giving 122 characters. The offsets hold only
            ' while each value fits its width, because PadRight pads but never shortens.
            TydEmp(16) = lgs_Netto1RekNr.Text.PadRight(34) 'nb
            TydEmp(16) &= txt_Netto1Bic.Text.Trim().PadRight(11)
            TydEmp(16) &= txt_Netto1Omschrijving.Text.Trim().PadRight(31)
            TydEmp(16) &=
                If(chk_Netto1Printen.Checked, "1", "0")
            TydEmp(16) &= txt_Netto1Begunstigde.Text.Trim().PadRight(20)
            TydEmp(16) &= txt_Netto1Woonplaats.Text.Trim().PadRight(22)
            ' The first net account always keeps "000" as its wage code, because no wage-code
            ' combo is applied to this slot.
            TydEmp(16) &= "000" 'deel12
            TydEmp(27) = lgs_Netto2RekNr.Text.PadRight(34) 'nb
            TydEmp(27) &= txt_Netto2Bic.Text.Trim().PadRight(11)
            TydEmp(27) &= txt_Netto2Omschrijving.Text.Trim().PadRight(31)
            TydEmp(27) &=
                If(chk_Netto2Printen.Checked, "1", "0")
            TydEmp(27) &= txt_Netto2Begunstigde.Text.Trim().PadRight(20)
            TydEmp(27) &= txt_Netto2Woonplaats.Text.Trim().PadRight(22)
            TydEmp(27) &= "000" 'deel12
            ' A wage code replaces the trailing "000" with the combo index plus 100, so index 5
            ' gives "105". Index 0 or no selection keeps "000".
            If cbo_LoonCodeTab2.SelectedIndex > 0 Then
                TydEmp(27) =
                TydEmp(27).Substring(0, TydEmp(27).Length - 3) & (cbo_LoonCodeTab2.SelectedIndex + 100).ToString() 'deel12
            End If


            ' The third net account uses the same 122-character layout, with its wage code taken
            ' from cbo_LoonCodeTab3.
            TydEmp(50) = lgs_Netto3RekNr.Text.PadRight(34) 'nb
            TydEmp(50) &= txt_Netto3Bic.Text.Trim().PadRight(11)
            TydEmp(50) &= txt_Netto3Omschrijving.Text.Trim().PadRight(31)
            TydEmp(50) &=
                If(chk_Netto3Printen.Checked, "1", "0")
            TydEmp(50) &= txt_Netto3Begunstigde.Text.Trim().PadRight(20)
            TydEmp(50) &= txt_Netto3Woonplaats.Text.Trim().PadRight(22)
            TydEmp(50) &= "000" 'deel12
            If cbo_LoonCodeTab3.SelectedIndex > 0 Then
                TydEmp(50) =
                    TydEmp(50).Substring(0, TydEmp(50).Length - 3) & (cbo_LoonCodeTab3.SelectedIndex + 100).ToString() 'deel12
            End If

            ' The reserve account goes into slot 21 with the same layout, with its wage code taken
            ' from cbo_LoonCodeTab4.
            TydEmp(21) = lgs_ReserveRekNr.Text.PadRight(34) 'nb
            TydEmp(21) &= txt_ReserveBic.Text.Trim().PadRight(11)
            TydEmp(21) &= txt_ReserveOmschrijving.Text.Trim().PadRight(31)
            TydEmp(21) &=
                If(chk_ReservePrinten.Checked, "1", "0")
            TydEmp(21) &= txt_ReserveBegunstigde.Text.Trim().PadRight(20)
            TydEmp(21) &= txt_ReserveWoonplaats.Text.Trim().PadRight(22)
            TydEmp(21) &= "000" 'deel12
            If cbo_LoonCodeTab4.SelectedIndex > 0 Then
                TydEmp(21) =
                    TydEmp(21).Substring(0, TydEmp(21).Length - 3) & (cbo_LoonCodeTab4.SelectedIndex + 100).ToString() 'deel12
            End If

            ' The life-course account goes into slot 29 with the same layout and cbo_LoonCodeTab5.
            TydEmp(29) = lgs_LevensloopRekNr.Text.PadRight(34) 'nb
            TydEmp(29) &= txt_LevensloopBic.Text.Trim().PadRight(11)
            TydEmp(29) &= txt_LevensloopOmschrijving.Text.Trim().PadRight(31)
            TydEmp(29) &=
                If(chk_LevensloopPrinten.Checked, "1", "0")
            TydEmp(29) &= txt_LevensloopBegunstigde.Text.Trim().PadRight(20)
            TydEmp(29) &= txt_LevensloopWoonplaats.Text.Trim().PadRight(22)
            TydEmp(29) &= "000" 'deel12
            If cbo_LoonCodeTab5.SelectedIndex > 0 Then
                TydEmp(29) =
                    TydEmp(29).Substring(0, TydEmp(29).Length - 3) & (cbo_LoonCodeTab5.SelectedIndex + 100).ToString() 'deel12
            End If

            ' The bank savings account goes into slot 12 with the same layout and
            ' cbo_LoonCodeTab6.
            TydEmp(12) = lgs_BankSpaarRekNr.Text.PadRight(34) 'nb
            TydEmp(12) &= txt_BankSpaarBic.Text.Trim().PadRight(11)
            TydEmp(12) &= txt_BankSpaarOmschrijving.Text.Trim().PadRight(31)
            TydEmp(12) &=
                If(chk_BankSpaarPrinten.Checked, "1", "0")
            TydEmp(12) &= txt_BankSpaarBegunstigde.Text.Trim().PadRight(20)
            TydEmp(12) &= txt_BankSpaarWoonplaats.Text.Trim().PadRight(22)
            TydEmp(12) &= "000" 'deel12
            If cbo_LoonCodeTab6.SelectedIndex > 0 Then
                TydEmp(12) =
                    TydEmp(12).Substring(0, TydEmp(12).Length - 3) & (cbo_LoonCodeTab6.SelectedIndex + 100).ToString() 'deel12
            End If

            TydEmp(30) = txt_VoorNaam.Text.Trim
            ' These slots are always blanked, so a stored non-empty value here registers as a
            ' change on the next save.
            TydEmp(31) = "" 'nb
            TydEmp(32) = "" 'nb
            TydEmp(33) = "" 'nb
            TydEmp(34) = "" 'nb
            TydEmp(35) = "" 'nb

            ' An empty income relationship number is stored as "" rather than through
            ' GetalAsFormatted.
            If Not lgs_InkomstenVerhoudingNummer.IsEmpty Then
                TydEmp(37) = lgs_InkomstenVerhoudingNummer.GetalAsFormatted 'WW
            Else
                TydEmp(37) = ""
            End If
            TydEmp(38) = txtWwPdfSpec.Text.Trim 'WW

            ' The birth name is cut to 25 characters before AddCharToString is given width 25, and
            ' the combined name plus prefix is cut to 35 before width 35. The prefix therefore
            ' starts at position 26, and the input never exceeds the width asked for.
            TydEmp(39) = txt_GeboorteNaam.Text
            If TydEmp(39).Length > 25 Then TydEmp(39) = TydEmp(39).Substring(0, 25)
            TydEmp(39) = AddCharToString(TydEmp(39), " ", 25)
            TydEmp(39) &= txt_GeboorteNaamVoorVoegsel.Text
            If TydEmp(39).Length > 35 Then TydEmp(39) = TydEmp(39).Substring(0, 35)
            TydEmp(39) = AddCharToString(TydEmp(39), " ", 35)

            TydEmp(40) = cbo_DienstVerband.SelectedIndex.ToString()
            ' GetSociaalGegevens and GetOlpGegevens run between assignments here, so a slot they
            ' set that is assigned again further down takes the later value.
            GetSociaalGegevens()
            TydEmp(42) = cbo_UitzendFaseFZ.SelectedIndex.ToString()
            GetOlpGegevens()
            ErBnaam = "DdHistInDienst " & lgs_HistorischInDienst.Text
            TydEmp(44) = lgs_HistorischInDienst.DatumAsForFile
            ' The label is cleared after the last date in this group so that a later failure does
            ' not point at it.
            ErBnaam = ""

            TydEmp(45) = cbo_Cao.Text

            TydEmp(47) = txt_PolisNummer.Text

            TydEmp(48) = txt_CodeBeroepZorg.Text

            ' Construction, cleaning and retail each read their own pension relation number. Every
            ' other sector, including construction finishing, falls through to the CAO test.
            Select Case currentSector
                Case eSector.sectorBouw
                    TydEmp(49) = txt_BouwRelatieNummerPensioen.Text
                Case eSector.sectorSchoonmaak
                    TydEmp(49) = txt_SchoonmaakRelatieNummerPensioen.Text
                Case eSector.sectorDetailHandel
                    TydEmp(49) = txt_DetailHandelRelatieNummerPensioen.Text
                Case Else
                    ' Appending "" turns a Nothing text into "", so both empty and null CAO text
                    ' take the general relation number.
                    If cbo_Cao.Text & "" = "" Then
                        TydEmp(49) = txt_RelanPensRelNr.Text
                    Else
                        ' A CAO text starting with "10" uses the construction relation number.
                        If cbo_Cao.Text.StartsWith("10") Then
                            TydEmp(49) = txt_BouwRelatieNummerPensioen.Text
                        Else
                            TydEmp(49) = txt_RelanPensRelNr.Text
                        End If
                    End If
            End Select
            TydEmp(53) = "" 'nb
            TydEmp(54) = "" 'nb
            ' For construction and construction finishing, the fixed annual wage is prefixed with
            ' "VEUBEDRAG"; other sectors store the bare formatted amount.
            If (currentSector = eSector.sectorBouw) Or (currentSector = eSector.sectorBouwAfbouw) Then
                TydEmp(57) = "VEUBEDRAG" & lgs_VastJaarLoon.GetalAsFormatted
            Else
                TydEmp(57) = lgs_VastJaarLoon.GetalAsFormatted
            End If

            ' The flags are read by position: position 1 is the company car index, followed by 29
            ' one-character flags. Existing fixed "0" placeholders keep later flags at their
            ' offsets, and no selection writes "-1", which shifts every later flag by one.
            TydEmp(58) = lst_AutoVanDeZaak.SelectedIndex.ToString
            TydEmp(58) &= CStr(Convert.ToInt32(chk_VervoerWerkGever.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_CarpoolOud.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_PersoneelsLening.Checked))

            TydEmp(58) &= CStr(Convert.ToInt32(chk_ZwVerzekerd.Checked)) 'indicat. zw verzeekerd - terug in gebruik

            TydEmp(58) &= "0" 'aangekochtefiets 
            TydEmp(58) &= "0" 'niet gebruikt
            TydEmp(58) &= CStr(Convert.ToInt32(chk_AowAlleenstaandeOuder.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_Wajong.Checked))
            TydEmp(58) &= "0" 'aangekochtefiets
            TydEmp(58) &= CStr(Convert.ToInt32(chk_Nedeco.Checked))

            TydEmp(58) &= CStr(Convert.ToInt32(chk_AnoniemTarief.Checked)) 'Mindermanstarief
            TydEmp(58) &= CStr(Convert.ToInt32(chk_GemoedsBezwaarde.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_ProstitutieRegeling.Checked))

            TydEmp(58) &= CStr(Convert.ToInt32(chk_Afkoop.Checked))

            TydEmp(58) &= CStr(Convert.ToInt32(chk_RegelingSV.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_RegelingLH.Checked))
            TydEmp(58) &= CStr(Convert.ToInt32(chk_GeenWerkBonus.Checked))

            TydEmp(58) &= "0" 'gecommitteerdefiets
            TydEmp(58) &= CStr(Convert.ToInt32(chk_BBL.Checked)) 'in gebruik voor bbl
            TydEmp(58) &= "0" 'niet gebruikt
            TydEmp(58) &= CStr(Convert.ToInt32(chkZeevarende.Checked))
            ' The closing eight zeros fill the string to 30 characters when the car index is a
            ' single digit.
            TydEmp(58) &= "00000000" 'T/M 8E  NOG NIET GEBRUIKT

            TydEmp(56) = Convert.ToString(Convert.ToInt32(chk_GeenLoonheffing.Checked))

            ' The list index maps to "1" for index 1, "0" for index 2, and "" for index 0 or no
            ' selection. The two lists below follow the same mapping.
            If lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                TydEmp(60) = "1"
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 2 Then
                TydEmp(60) = "0"
            Else
                TydEmp(60) = ""
            End If
            If lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                TydEmp(62) = "1"
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 2 Then
                TydEmp(62) = "0"
            Else
                TydEmp(62) = ""
            End If
            If lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                TydEmp(64) = "1"
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 2 Then
                TydEmp(64) = "0"
            Else
                TydEmp(64) = ""
            End If

            ' The first period date is always converted. The second and third store the
            ' placeholder "__/__" when their control is empty, so conversion runs only on filled
            ' controls.
            ErBnaam = "lhkorting 1 " & lgs_LoonHeffingTijdvak1.Text
            TydEmp(61) = lgs_LoonHeffingTijdvak1.DatumAsForFile
            If lgs_LoonHeffingTijdvak2.IsEmpty Then
                TydEmp(63) = "__/__"
            Else
                ErBnaam = "lhkorting 2 " & lgs_LoonHeffingTijdvak2.Text
                TydEmp(63) = lgs_LoonHeffingTijdvak2.DatumAsForFile
            End If
            If lgs_LoonHeffingTijdvak3.IsEmpty Then
                TydEmp(65) = "__/__"
            Else
                ErBnaam = "lhkorting 3 " & lgs_LoonHeffingTijdvak3.Text
                TydEmp(65) = lgs_LoonHeffingTijdvak3.DatumAsForFile
            End If
            ErBnaam = ""
            ' A percentage text of one character or less stores ""; "52", for example, becomes "b"
            ' followed by its formatted value.
            If lgs_BijzonderTariefPercentage.Text.Length > 1 Then
                TydEmp(66) = "b" & lgs_BijzonderTariefPercentage.GetalAsFormatted
            Else
                TydEmp(66) = ""
            End If
            ' Holiday days are coded as "19" or "20" from the two radio buttons, or "N" when
            ' neither is checked.
            If rdb_VakantieDagenMin20.Checked Then
                TydEmp(67) = "19"
            Else
                If rdb_VakantieDagenPlus20.Checked Then
                    TydEmp(67) = "20"
                Else
                    TydEmp(67) = "N"
                End If
            End If
            TydEmp(68) = lst_TabelKleur.SelectedIndex.ToString()
            ' Residence is tested with the Netherlands first, so if both boxes are checked the
            ' result is "0"; neither checked gives "2".
            If ChkInwNL.Checked Then
                TydEmp(69) = "0"
            ElseIf ChkInwEu.Checked Then
                TydEmp(69) = "1"
            Else
                TydEmp(69) = "2"
            End If
            ' Only the first two characters of the selected income code text are stored, and the
            ' text must have at least two characters; no selection stores "".
            TydEmp(70) = If(cbo_InkomensCode.SelectedIndex >= 0, cbo_InkomensCode.Text.Substring(0, 2), "")

            TydEmp(71) = lst_BijzondereCategorien.SelectedIndex.ToString()
            TydEmp(72) = Convert.ToString(Convert.ToInt32(chk_ArtiestBinnenland.Checked))
            TydEmp(73) = lgs_ArtiestGage.GetalAsFormatted
            ' The handicapped youth discount is stored as the word "JGK" or "N" rather than a
            ' digit.
            TydEmp(74) = If(chk_JongGehandicapteKorting.Checked, "JGK", "N")

            TydEmp(75) = Convert.ToString(Convert.ToInt32(chk_Aannemer.Checked))
            TydEmp(76) = Convert.ToString(Convert.ToInt32(chk_ArtiestBuitenland.Checked))
            TydEmp(77) = Convert.ToString(Convert.ToInt32(chk_Student.Checked))
            TydEmp(78) = ""
            TydEmp(79) = Convert.ToString(Convert.ToInt32(chk_SporterBuitenland.Checked))

            ' Four one-digit wage-cost-advantage flags give a four-character string, for example
            ' "1001" when the first and last are checked.
            TydEmp(80) = Convert.ToString(Convert.ToInt32(chkLkvOuderen.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvGehandicapt.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvBanenafspraak.Checked))
            TydEmp(80) &= Convert.ToString(Convert.ToInt32(chkLkvHerplaatsAgh.Checked))


            TydEmp(87) = lgs_KostenVoordeel.GetalAsFormatted
            TydEmp(88) = lgs_SporterBuitenlandGage.GetalAsFormatted

            TydEmp(89) = lgs_FiscaalContractLoon.GetalAsFormatted
            TydEmp(90) = lst_TabelPeriode.SelectedIndex.ToString 'nb
            ' The full-time scale salary is stored only when it is filled and not zero; otherwise
            ' a single space is stored, not "".
            If Not lgs_SchaalSalarisVoltijd.IsEmpty And lgs_SchaalSalarisVoltijd.GetalAsInteger <> 0 Then
                TydEmp(91) = lgs_SchaalSalarisVoltijd.GetalAsFormatted
            Else
                TydEmp(91) = " "
            End If
            TydEmp(92) = lgs_LoonDagenWeek.GetalAsFormatted
            TydEmp(93) = lgs_UrenWeek.GetalAsFormatted

            TydEmp(97) = lgs_AfwijkendBrutoUurLoon.GetalAsFormatted
            TydEmp(98) = lgs_AfwijkendNettoUurLoon.GetalAsFormatted

            Dim schakelaars As String()
            ' Thirty employer-share flags, in order: positions 1–10 pension, 11–20 insurance,
            ' 21–30 social funds. Concatenated they form a 30-character string of 0/1 digits in
            ' which position n is box n.
            schakelaars = {CStr(Convert.ToInt32(chk_PensioenWgDeel1.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel2.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel3.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel4.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel5.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel6.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel7.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel8.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel9.Checked)),
                                CStr(Convert.ToInt32(chk_PensioenWgDeel10.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen11.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen12.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen13.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen14.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen15.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen16.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen17.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen18.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen19.Checked)),
                                CStr(Convert.ToInt32(chk_VerzekeringToepassen20.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel21.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel22.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel23.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel24.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel25.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel26.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel27.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel28.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel29.Checked)),
                                CStr(Convert.ToInt32(chk_SocialeFondsenWgDeel30.Checked))}
            Dim schakelaarsWg As String = String.Concat(schakelaars)

            ' The employee-share flags use the same 30-position order, so position n in slot 95
            ' matches position n in slot 94.
            schakelaars = {CStr(Convert.ToInt32(chk_PensioenWnDeel1.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel2.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel3.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel4.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel5.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel6.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel7.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel8.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel9.Checked)),
                                            CStr(Convert.ToInt32(chk_PensioenWnDeel10.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel11.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel12.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel13.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel14.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel15.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel16.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel17.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel18.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel19.Checked)),
                                            CStr(Convert.ToInt32(chk_VerzekeringWnDeel20.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel21.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel22.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel23.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel24.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel25.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel26.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel27.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel28.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel29.Checked)),
                                            CStr(Convert.ToInt32(chk_SocialeFondsenWnDeel30.Checked))}

            Dim schakelaarsWn As String = String.Concat(schakelaars)

            TydEmp(94) = schakelaarsWg
            TydEmp(95) = schakelaarsWn

            ' Only differing slots are written back. Changed is set to True but never reset here,
            ' so an earlier change stays flagged. Under VB string comparison Nothing equals "", so
            ' a Nothing stored in Emp counts as unchanged when the new value is "".
            For i As Integer = 1 To 211
                If Emp(i) <> TydEmp(i) Then
                    Changed = True
                    Emp(i) = TydEmp(i)
                End If
                ' Each scratch slot is cleared after comparison, so TydEmp holds no values from
                ' this employee once the method finishes.
                TydEmp(i) = ""
            Next
        Catch ex As Exception
            ' If any step throws, Emp keeps its previous content and TydEmp keeps the partial
            ' values. ErModule names this method before ErPres runs.
            ErModule = "Empl-frm_Werknemer - EmployeeToArray"
            ErPres()
        End Try
    End Sub


#End Region


End Class
