Imports System.Windows.Forms
Imports LogiSal
Imports LogiSal.GeneralFunctions
Partial Public Class frm_WerkNemer
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Copies the general record fields into the first tab, in the Fase order set below.
   ''' </summary>
   Private Sub SetTabAlgemeen()
      Try
         ErBnaam = ""
         Fase = 0
         Dim EmpsLen, WoonIndx As Integer
         Dim Nat As Integer

         '- vullen van een aantal combobox met diverse waarden
         Fase = 10
         ' Items are added for departments 1 to 99, so list index 0 is department 1. This is why
         ' the stored department number is reduced by one further down.
         cbo_Afdeling.Items.Clear()
         For A = 1 To 99 ' 1
            cbo_Afdeling.Items.Add(CStr(A) + " " + Afd(A))
         Next A

         Fase = 20
         cbo_Nationaliteit.Items.Clear()
         ' Only Natn(1) to Natn(NatnLaatste) are added, so list index 0 holds Natn(1).
         For A = 1 To NatnLaatste
            cbo_Nationaliteit.Items.Add(Natn(A))
         Next A

         Fase = 21
         cbo_Woonland.Items.Clear()
         For Each Country In Landen
            cbo_Woonland.Items.Add(Country)
         Next

         Fase = 22
         cbo_Cao.Items.Clear()
         For A = 1 To CaoLaatste
            cbo_Cao.Items.Add(Cao(A))
         Next

         ' EmpsLen is the current length of Emp(1), so the check below matches a surname made only
         ' of spaces. An empty surname also matches, because Space(0) is empty, and it becomes a
         ' single space.
         EmpsLen = Emp(1).Length ' wat is de record lengte op het file Emp

         'Naam
         If Emp(1) = Space(EmpsLen) Then Emp(1) = " "
         txt_AchterNaam.Text = Emp(1)
         txt_VoorNaam.Text = Emp(30).Trim ' 1

         'Voor Letters
         If Emp(2).Length < 11 Then Emp(2) = Emp(2) + Space(10)
         Fase = 6
         txt_VoorLetters.Text = Emp(2).Substring(0, 10).Trim ' 2
         If Emp(2).Length <= 10 Then
            txt_VoorVoegsel.Text = ""
         Else
            txt_VoorVoegsel.Text = (Emp(2).Substring(10, Emp(2).Length - 10)).Trim
         End If

         Fase = 7
         'Woonland
         Fase = 7
         cbo_Woonland.Text = ""
         ' A country value of five characters or fewer counts as missing, and "NL - Nederland" is
         ' looked up instead.
         If Emp(7).Length > 5 Then
            WoonIndx = FindIndexWoon(Emp(7).Trim) 'trim houdt juiste lengte, substring niet , aangepast 20201125
         Else
            WoonIndx = FindIndexWoon("NL - Nederland") ' 0
         End If
         cbo_Woonland.SelectedIndex = WoonIndx
         'Mask postcode ivm Nederland
         If cbo_Woonland.Text = "NL - Nederland" Then
            txt_Postcode.Mask = "#### ??"
         Else
            txt_Postcode.Mask = ""
         End If

         Fase = 8
         txt_Straat.Text = Emp(3)
         txt_HuisNummer.Text = Emp(4)
         txt_Postcode.Text = Emp(5)
         txt_PlaatsNaam.Text = Emp(6)

         Fase = 12
         txt_TelefoonNummer.Text = Emp(8)
         lgs_BsnNummer.AddValue(Emp(9))


         '- geboorte datum
         If Emp(10) <> "__/__/____" Then
            lgs_GeboorteDatum.AddValue(Emp(10), False)
            ZieLeeftijd()
         End If

         '- Burgerlijke Staat + Geslacht
         Fase = 14
         ' Emp(11) packs three values: the first character is the marital status index, the second
         ' is the gender and the third onward is the nationality. For example, "1M0001
         ' Nederlandse" gives status index 1, gender index 1 and nationality "0001 Nederlandse".
         ' The & "" turns Nothing into an empty string, and Val gives 0 for a non-digit.
         If Emp(11) & "" <> "" Then cbo_BurgerlijkeStaat.SelectedIndex = ConvertToInt32(Val(Emp(11).Substring(0, 1))) ' 11
         Fase = 16
         ' Any gender character other than M or V, or a missing one, selects index 0.
         If Emp(11).Length > 1 Then
            If Emp(11).Substring(1, 1) = "M" Then
               cbo_MV.SelectedIndex = 1
            ElseIf Emp(11).Substring(1, 1) = "V" Then
               cbo_MV.SelectedIndex = 2
            Else
               cbo_MV.SelectedIndex = 0
            End If
         Else
            cbo_MV.SelectedIndex = 0
         End If

         Fase = 18
         'Nationaliteit
         cbo_Nationaliteit.Text = ""
         ' Values of five characters or fewer have no usable nationality text, so the list falls
         ' back to "0001 Nederlandse".
         If Emp(11).Length > 5 Then
            Nat = FindIndex(Emp(11).Substring(2, Emp(11).Length - 2).Trim)
            cbo_Nationaliteit.SelectedIndex = Nat
         Else
            Nat = FindIndex("0001 Nederlandse")
            cbo_Nationaliteit.SelectedIndex = Nat
         End If
         Fase = 20
         'Beroep + Datum in dienst
         txt_Beroep.Text = Emp(13)
         lgs_DatumInDienst.AddValue(Emp(14), False)
         lgs_DatumEindContract.AddValue(Emp(15), False)

         Fase = 22
         'Afdeling + Datum uit dienst + Reden uit dienst
         cbo_Afdeling.SelectedIndex = ConvertToInt32(Emp(17)) - 1
         ' The stored reason is used directly as the list index, unlike the department.
         lst_Ontslag.SelectedIndex = ConvertToInt32(Emp(18))
         lgs_DatumUitDienst.AddValue(Emp(19), False)
         ' The end-reason list is shown only when the date box text differs from "00-00-0000"
         ' after the out-of-service date is loaded.
         If lgs_DatumUitDienst.Text <> "00-00-0000" Then
            lbl_RedenEindeIKV.Visible = True
            Lst_RedenEindeIKV.Visible = True
         Else
            lbl_RedenEindeIKV.Visible = False
            Lst_RedenEindeIKV.Visible = False
         End If
         Fase = 32
         'Identificatie nummer
         txt_IdentiteitsBewijs.Text = Emp(28)

         txt_Email.Text = Emp(26)
         'pos 260 , 40 

         '- Geboorte Naam
         Fase = 34
         ' A birth-name field longer than 25 characters holds the name in its first 25 characters
         ' and the prefix in its last ten. For example, a 35-character value splits at position
         ' 25. Shorter values are treated as the name alone, and the prefix box is left untouched.
         If Emp(39).Length > 25 Then
            txt_GeboorteNaam.Text = Emp(39).Substring(0, 25).Trim
            txt_GeboorteNaamVoorVoegsel.Text = Emp(39).Substring(Emp(39).Length - 10).Trim()
         Else
            txt_GeboorteNaam.Text = Emp(39).Trim
         End If

         Fase = 36
         'Datum historisch indienst
         If IsDate(Emp(44)) Then
            lgs_HistorischInDienst.AddValue(Emp(44), True)
         Else
            lgs_HistorischInDienst.AddValue("", True)
         End If

      Catch ex As Exception
         ErModule = "frm_Werknemer - SetTabAlgemeen"
         ErPres()
      End Try
   End Sub

   ''' <summary>
   ''' Each of the six account strings uses the same fixed layout: positions 0–33 hold the IBAN,
   ''' 34–44 the BIC, 45–75 the description, 76 the print flag, 77–96 the payee and 97–118 the city.
   ''' A string shorter than 97 characters makes Substring throw, and the handler then skips every
   ''' account after it.
   ''' </summary>
   Private Sub SetTabBanken()
      Try
         ErBnaam = ""
         Fase = 0
         '- Banken -

         '-- Tab page Salaris ;
         Fase = 16
         ' Wage-code lists must be filled before GetLoonCode picks their index. Netto 1 has no
         ' list; Netto 2, Netto 3, Reserve, Levensloop and BankSpaar map to tabs 2, 3, 4, 5 and 6.
         FillLoonCodes(cbo_LoonCodeTab2)
         FillLoonCodes(cbo_LoonCodeTab3)
         FillLoonCodes(cbo_LoonCodeTab4)
         FillLoonCodes(cbo_LoonCodeTab5)
         FillLoonCodes(cbo_LoonCodeTab6)

         Fase = 17
         'Netto 1

         If Emp(16).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(16).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_Netto1RekNr.AddValue(Emp(16).Substring(0, 34).Trim, False) ' 16
               txt_Netto1Bic.Text = Emp(16).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_Netto1RekNr.AddValue("", False)
               txt_Netto1Bic.Text = ""
            End If
         Else
            lgs_Netto1RekNr.AddValue("", False)
            txt_Netto1Bic.Text = ""
         End If

         txt_Netto1Omschrijving.Text = Emp(16).Substring(45, 31).Trim
         ' The single character at position 76 goes through ConvertToInt32 and then
         ' Convert.ToBoolean, so 0 unchecks the box and any non-zero value checks it.
         chk_Netto1Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(16).Substring(76, 1)))
         txt_Netto1Begunstigde.Text = Emp(16).Substring(77, 20).Trim
         ' The city is read only when the string reaches position 118 (97 + 22 = 119 characters);
         ' shorter records leave the city box as it was.
         If Emp(16).Length >= 119 Then txt_Netto1Woonplaats.Text = Emp(16).Substring(97, 22).Trim

         ' Fase here equals the Emp index of the account being read, as with the later accounts.
         ' Netto 1 is the exception: it uses Fase 17 for Emp(16).
         Fase = 27
         'Netto 2
         'Code vervangen 20220228
         If Emp(27).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(27).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_Netto2RekNr.AddValue(Emp(27).Substring(0, 34).Trim, False)
               txt_Netto2Bic.Text = Emp(27).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_Netto2RekNr.AddValue("", False)
               txt_Netto2Bic.Text = ""
            End If
         Else
            lgs_Netto2RekNr.AddValue("", False)
            txt_Netto2Bic.Text = ""
         End If
         txt_Netto2Omschrijving.Text = Emp(27).Substring(45, 31).Trim
         chk_Netto2Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(27).Substring(76, 1)))
         txt_Netto2Begunstigde.Text = Emp(27).Substring(77, 20).Trim
         If Emp(27).Length >= 119 Then txt_Netto2Woonplaats.Text = Emp(27).Substring(97, 22).Trim

         ' GetLoonCode receives the whole account string, and its result is used directly as the
         ' list index.
         cbo_LoonCodeTab2.SelectedIndex = GetLoonCode(Emp(27))

         Fase = 50
         'Netto 3
         If Emp(50).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(50).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_Netto3RekNr.AddValue(Emp(50).Substring(0, 34).Trim, False)
               txt_Netto3Bic.Text = Emp(50).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_Netto3RekNr.AddValue("", False)
               txt_Netto3Bic.Text = ""
            End If
         Else
            lgs_Netto3RekNr.AddValue("", False)
            txt_Netto3Bic.Text = ""
         End If

         txt_Netto3Omschrijving.Text = Emp(50).Substring(45, 31).Trim
         chk_Netto3Printen.Checked = Convert.ToBoolean(ConvertToInt32(Emp(50).Substring(76, 1)))
         txt_Netto3Begunstigde.Text = Emp(50).Substring(77, 20).Trim
         If Emp(50).Length >= 119 Then txt_Netto3Woonplaats.Text = Emp(50).Substring(97, 22).Trim

         cbo_LoonCodeTab3.SelectedIndex = GetLoonCode(Emp(50))

         Fase = 29
         'Levensloop
         If Emp(29).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(29).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_LevensloopRekNr.AddValue(Emp(29).Substring(0, 34).Trim, False)
               txt_LevensloopBic.Text = Emp(29).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_LevensloopRekNr.AddValue("", False) '29
               txt_LevensloopBic.Text = ""
            End If
         Else
            lgs_LevensloopRekNr.AddValue("", False) '29
            txt_LevensloopBic.Text = ""
         End If
         txt_LevensloopOmschrijving.Text = Emp(29).Substring(45, 31).Trim
         chk_LevensloopPrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(29).Substring(76, 1)))
         txt_LevensloopBegunstigde.Text = Emp(29).Substring(77, 20).Trim
         If Emp(29).Length >= 119 Then txt_LevensloopWoonplaats.Text = Emp(29).Substring(97, 22).Trim

         cbo_LoonCodeTab5.SelectedIndex = GetLoonCode(Emp(29))

         Fase = 21
         'Reserve
         If Emp(21).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(21).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_ReserveRekNr.AddValue(Emp(21).Substring(0, 34).Trim, False)
               txt_ReserveBic.Text = Emp(21).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_ReserveRekNr.AddValue("", False) '21
               txt_ReserveBic.Text = ""
            End If
         Else
            lgs_ReserveRekNr.AddValue("", False)
            txt_ReserveBic.Text = ""

         End If

         txt_ReserveOmschrijving.Text = Emp(21).Substring(45, 31).Trim
         chk_ReservePrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(21).Substring(76, 1)))
         txt_ReserveBegunstigde.Text = Emp(21).Substring(77, 20).Trim
         If Emp(21).Length >= 119 Then txt_ReserveWoonplaats.Text = Emp(21).Substring(97, 22).Trim

         cbo_LoonCodeTab4.SelectedIndex = GetLoonCode(Emp(21))

         Fase = 12
         'BankSpaar
         If Emp(12).Substring(0, 34).Trim.Length > 0 Then
            Dim z As String
            z = Emp(12).Substring(0, 34).Trim
            Dim fnmsg As Boolean
            fnmsg = CheckIban(z, True)
            If fnmsg = True Then
               lgs_BankSpaarRekNr.AddValue(Emp(12).Substring(0, 34).Trim, False)
               txt_BankSpaarBic.Text = Emp(12).Substring(34, 11).Trim
            Else
               MessageBox.Show("Het IBAN klopt niet, het veld is leeggelaten. Dit kunt u aanpassen bij tab Banken.", "IBAN check", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_BankSpaarRekNr.AddValue("", False) '12
               txt_BankSpaarBic.Text = ""
            End If
         Else
            lgs_BankSpaarRekNr.AddValue("", False) '12
            txt_BankSpaarBic.Text = ""
         End If

         txt_BankSpaarOmschrijving.Text = Emp(12).Substring(45, 31).Trim
         chk_BankSpaarPrinten.Checked = Convert.ToBoolean(ConvertToInt32(Emp(12).Substring(76, 1)))
         txt_BankSpaarBegunstigde.Text = Emp(12).Substring(77, 20).Trim
         If Emp(12).Length >= 119 Then txt_BankSpaarWoonplaats.Text = Emp(12).Substring(97, 22).Trim

         cbo_LoonCodeTab6.SelectedIndex = GetLoonCode(Emp(12))

         Fase = 98
         'clieop03
         chk_Clieop03.Checked = ConvertToBoolean(sociaalInformatie.nietMeenemenInSepa)

      Catch ex As Exception
         ErModule = "frm_Werknemer - SetTabBanken"
         ErPres()
      End Try
   End Sub
End Class
