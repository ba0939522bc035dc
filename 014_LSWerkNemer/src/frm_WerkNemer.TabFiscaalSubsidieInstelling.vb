Imports LogiSalDataClasses
Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the fiscal tab from Emp, mostly from the character flags in Emp(58) and from the
    ''' tax-period pairs Emp(60)–Emp(65); Fase is raised before each section, so when the catch
    ''' below reports an error, the last value set shows how far the method got.
    ''' </summary>
    Private Sub SetTabFiscaal()
        Try
            ErBnaam = ""
            Fase = 0
            ' Fase 0 is replaced here straight away, so 32 is the first section value a failure
            ' can show.
            Fase = 32
            lbl_BijzondereCategorien.Text = "Bijzondere categoriën:" & Environment.NewLine & "(Let op: Dit gaat niet over werknemersverzekeringen)"
            lst_BijzondereCategorien.Items.Clear()
            lst_BijzondereCategorien.Items.Add("Niet van toepassing")
            lst_BijzondereCategorien.Items.Add("A = Werknemers uitsluitend premieplichtig")
            lst_BijzondereCategorien.Items.Add("B = Werknemers uitsluitend belastingplichtig")
            lst_BijzondereCategorien.Items.Add("C = Belastingplichtig en premieplichtig voor AOW en ANW")
            lst_BijzondereCategorien.Items.Add("D = Belastingplichtig en premieplichtig voor WLZ (AWBZ)")
            lst_BijzondereCategorien.Items.Add("E = Niet belastingplichtig en wel premie voor AOW en ANW")
            lst_BijzondereCategorien.Items.Add("F = Niet belastingplichtig en wel premie voor WLZ (AWBZ)")
            lst_BijzondereCategorien.Items.Add("G = 65+ Uitsluitend premieplichtig")
            lst_BijzondereCategorien.Items.Add("H = 65+ Uitsluitend belastingplichtig")
            lst_BijzondereCategorien.Items.Add("I = 65+ Belastingplichtig en premie voor ANW")
            lst_BijzondereCategorien.Items.Add("J = 65+ Belastingplichtig en premie voor WLZ (AWBZ)")
            lst_BijzondereCategorien.Items.Add("K = 65+ Niet belastingplichtig en wel premie voor ANW")
            lst_BijzondereCategorien.Items.Add("L = 65+ Niet belastingplichtig en wel premie voor WLZ (AWBZ)")
            lgs_InkomstenVerhoudingNummer.AddValue(Emp(37))
            Fase = 42
            Oude = "vanstart"
            ' Padding to 19 characters with "0" makes positions 0 to 18 always present; a missing
            ' trailing flag then reads as 0, and Convert.ToBoolean turns that into unchecked,
            ' while any non-zero digit gives checked.
            Emp(58) = Emp(58).PadRight(19, "0"c)

            ' Position 0 is a list index, not a flag; for example "2" selects the third entry.
            lst_AutoVanDeZaak.SelectedIndex = ConvertToInt32(Emp(58).Substring(0, 1))
            chk_VervoerWerkGever.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(1, 1)))

            ' Positions 4, 5, 6, 9 and 18 are not read in this method; position 4 is read by
            ' SetTabInstelling, which does not pad Emp(58) itself.
            chk_CarpoolOud.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(2, 1)))
            chk_PersoneelsLening.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(3, 1)))

            chk_AowAlleenstaandeOuder.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(7, 1)))
            chk_Wajong.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(8, 1)))
            chk_Nedeco.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(10, 1)))
            chk_AnoniemTarief.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(11, 1)))
            chk_GemoedsBezwaarde.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(12, 1)))
            chk_ProstitutieRegeling.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(13, 1)))
            chk_Afkoop.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(14, 1)))
            chk_RegelingSV.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(15, 1)))
            chk_RegelingLH.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(16, 1)))
            chk_GeenWerkBonus.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(17, 1)))

            '2015 nieuwe werkwijze
            Lst_RedenEindeIKV.SelectedIndex = GetIndex(olpInformatie.redenEindeIkvCode, Lst_RedenEindeIKV)

            ' Padding only guarantees 19 characters (indexes 0–18), so 20 spaces are appended
            ' before reading index 19, making that index always present.
            chk_BBL.Checked = Convert.ToBoolean(ConvertToInt32((Emp(58) + Space(20)).Substring(19, 1)))

            ' Index 21 can lie past the end of the padded string; this inner Try swallows that
            ' exception, leaving chkZeevarende unchanged instead of aborting the rest of the tab.
            Try
                chkZeevarende.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(21, 1)))
            Catch ex As Exception
                Err.Clear()
            End Try

            Fase = 46

            ' For a new employee in any office other than "RENVOFEN" the first period is always
            ' index 0; otherwise "1" (or anything Val reads as 1, such as "01") gives index 1,
            ' exactly "0" gives index 2, and anything else, including an empty string, falls back
            ' to 0.
            If NweEmp And instellingen.naamKantoor <> "RENVOFEN" Then
                lst_LoonHeffingTijdvak1.SelectedIndex = 0
            ElseIf Val(Emp(60)) = 1 Then
                lst_LoonHeffingTijdvak1.SelectedIndex = 1
            ElseIf Emp(60) = "0" Then
                lst_LoonHeffingTijdvak1.SelectedIndex = 2
            Else
                lst_LoonHeffingTijdvak1.SelectedIndex = 0
            End If

            Fase = 48
            ' Same mapping as the first period: Val 1 gives index 1 and the exact string "0" gives
            ' index 2. An empty string has Val 0 but is not "0", so it lands on index 0.
            If Val(Emp(62)) = 1 Then
                lst_LoonHeffingTijdvak2.SelectedIndex = 1
            ElseIf Emp(62) = "0" Then
                '1 Entry wordt overgeslagen
                'Dit om door te werken met 1 dikke maand
                lst_LoonHeffingTijdvak2.SelectedIndex = 2
            Else
                lst_LoonHeffingTijdvak2.SelectedIndex = 0
            End If

            Fase = 50

            ' Third period, mapped from Emp(64) exactly as the second.
            If Val(Emp(64)) = 1 Then
                lst_LoonHeffingTijdvak3.SelectedIndex = 1
            ElseIf Emp(64) = "0" Then
                '1 Entry wordt overgeslagen
                'Dit om door te werken met 1 dikke maand
                lst_LoonHeffingTijdvak3.SelectedIndex = 2
            Else
                lst_LoonHeffingTijdvak3.SelectedIndex = 0
            End If

            Fase = 52
            ' Each period value comes from the index just after its selector: 61 after 60, 63
            ' after 62 and 65 after 64.
            lgs_LoonHeffingTijdvak1.AddValue(Emp(61), False)
            lgs_LoonHeffingTijdvak2.AddValue(Emp(63), False)
            lgs_LoonHeffingTijdvak3.AddValue(Emp(65), False)
            ' An empty Emp(66) resets the percentage. A value of four or more characters starting
            ' with "b" or "B" loads everything after that letter, so "B52.0" loads "52.0". Any
            ' other non-empty value leaves the control as it was.
            If Emp(66).Length <> 0 Then
                If Emp(66).Substring(0, 1).ToUpper = "B" And Emp(66).Length > 3 Then
                    lgs_BijzonderTariefPercentage.AddValue(Emp(66).Substring(1, Emp(66).Length - 1))
                End If
            Else
                lgs_BijzonderTariefPercentage.Reset()
            End If

            Fase = 54
            ' Exact string match: " 19" or "019" falls through to the normal table.
            If Emp(67) = "19" Then
                rdb_VakantieDagenMin20.Checked = True
            ElseIf Emp(67) = "20" Then
                rdb_VakantieDagenPlus20.Checked = True
            Else
                rdb_VakantieNormaleTabel.Checked = True
            End If

            Fase = 56

            ' Val tolerates non-numeric text by returning 0, so an unreadable Emp(68) selects the
            ' first colour entry.
            lst_TabelKleur.SelectedIndex = ConvertToInt32(Val(Emp(68)))
            cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
            ' The stored number is used directly as the list index; for example "3" selects "C =
            ' Belastingplichtig en premieplichtig voor AOW en ANW".
            lst_BijzondereCategorien.SelectedIndex = ConvertToInt32(Emp(71))
            chk_ArtiestBinnenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(72)))
            chk_ArtiestBuitenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(76)))
            chk_Student.Checked = Convert.ToBoolean(ConvertToInt32(Emp(77)))
            lgs_ArtiestGage.AddValue(Emp(73))
            ' Only the exact upper-case "JGK" checks the box; any other value, including "jgk",
            ' clears it.
            If Emp(74) = "JGK" Then
                chk_JongGehandicapteKorting.Checked = True
            Else
                chk_JongGehandicapteKorting.Checked = False
            End If
            Fase = 57
            ' Val gives 0 for "0", for an empty string and for non-numeric text, so all of these
            ' select NL residence and disable the EU box. Exactly "1" selects EU. Any other
            ' number, such as "2", clears both boxes but leaves EU enabled.
            If Val(Emp(69)) = 0 Then
                ChkInwNL.Checked = True
                ChkInwEu.Checked = False
                ChkInwEu.Enabled = False
            ElseIf Emp(69) = "1" Then
                ChkInwNL.Checked = False
                ChkInwEu.Checked = True
                ChkInwEu.Enabled = True
            Else
                ChkInwNL.Checked = False
                ChkInwEu.Checked = False
                ChkInwEu.Enabled = True
            End If
            Fase = 58
            chk_Aannemer.Checked = Convert.ToBoolean(ConvertToInt32(Emp(75)))
            Oude = "vanstart"

            Fase = 60
            ' Fase jumps from 60 to 61 and then to 76, so each value still names one section of
            ' this method.
            chk_SporterBuitenland.Checked = Convert.ToBoolean(ConvertToInt32(Emp(79)))

            Oude = ""
            lgs_SporterBuitenlandGage.AddValue(Emp(88))

            Fase = 61
            lgs_KostenVoordeel.AddValue(Emp(87))
            lgs_FiscaalContractLoon.AddValue(Emp(89))

            Fase = 76
            lgs_LoonLHVorigJaar.AddValue(Emp(108))

        Catch ex As Exception
            ' ErModule names this method for ErPres. Any exception in the Try skips every control
            ' after the failing step.
            ErModule = "frm_Werknemer - SetTabFiscaal"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Loads four wage-cost allowance flags from the first four characters of Emp(80).
    ''' </summary>
    Private Sub SetTabSubsidie()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 35
            ' A value shorter than four characters is replaced entirely rather than padded and is
            ' written back into Emp, so a stored "101" becomes "0000" and all four boxes end up
            ' unchecked.
            If Emp(80).Length < 4 Then
                Emp(80) = "0000"
            End If
            chkLkvOuderen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(0, 1)))
            chkLkvGehandicapt.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(1, 1)))
            chkLkvBanenafspraak.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(2, 1)))
            chkLkvHerplaatsAgh.Checked = Convert.ToBoolean(ConvertToInt32(Emp(80).Substring(3, 1)))
            ' Fase goes from 40 to 62 with no step in between, so a failure in the reads above
            ' shows 35.
            Fase = 40
            Fase = 62
        Catch ex As Exception
            ErModule = "frm_Werknemer - SetTabSubsidie"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the insurance tab. Emp(94) and Emp(95) are read as parallel flag strings for the Wg
    ''' and Wn checkboxes: positions 0–9 are pension parts, 10–19 insurances and 20–29 sector funds,
    ''' so both strings need at least 30 characters.
    ''' </summary>
    Private Sub SetTabInstelling()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 30
            ' Runs before the flag reads, so its work is already done if a short flag string later
            ' throws.
            SetInhoudingenWG()
            ' Emp(58) is not padded here; this read relies on the string already having at least
            ' five characters, which SetTabFiscaal's padding guarantees when it has run first.
            chk_ZwVerzekerd.Checked = Convert.ToBoolean(ConvertToInt32(Emp(58).Substring(4, 1)))

            Fase = 72 '**VerzekeringenWerknemer 4

            ' No padding is applied to Emp(94) or Emp(95). A string shorter than 30 characters
            ' throws at the first index past its end, and control jumps to the catch, leaving the
            ' controls from that point on, as well as the overslaan, ESS and PDF fields, unset.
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

            ' Positions 10–19 of Emp(94) feed the VerzekeringToepassen boxes, while the same
            ' positions of Emp(95) feed VerzekeringWnDeel below.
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

            ' Positions 20–29 of both strings drive the SocialeFondsen boxes, Wg from Emp(94) and
            ' Wn from Emp(95).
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

            ' Fase falls back to 26 after 72 and then reuses 30 and 35, which this method also
            ' sets near its start.
            Fase = 26
            ' Val values 1 and 3 both check the box. For example "3" checks it, while "2", "0" or
            ' an empty string clears it.
            If Val(Emp(25)) = 1 Or Val(Emp(25)) = 3 Then
                chk_WnOverslaan.Checked = True
            Else
                chk_WnOverslaan.Checked = False
            End If

            Fase = 30
            ' Each case selects exactly one of the three options. A Less value outside 0–2 matches
            ' no case and leaves the options as they were.
            Select Case sociaalInformatie.Less
                Case 0
                    opt_EssGeen.Checked = True
                    Opt_EssActief.Checked = False
                    Opt_EssUitgezonderd.Checked = False
                Case 1
                    opt_EssGeen.Checked = False
                    Opt_EssActief.Checked = True
                    Opt_EssUitgezonderd.Checked = False
                Case 2
                    opt_EssGeen.Checked = False
                    Opt_EssActief.Checked = False
                    Opt_EssUitgezonderd.Checked = True
            End Select
            Fase = 35
            ' Trim removes surrounding whitespace, so the stored text is shown without padding.
            txtWwPdfSpec.Text = Emp(38).Trim
        Catch ex As Exception
            ' Same reporting path as the other tab loaders, with this method's name.
            ErModule = "frm_Werknemer - SetTabInstelling"
            ErPres()
        End Try
    End Sub


End Class
