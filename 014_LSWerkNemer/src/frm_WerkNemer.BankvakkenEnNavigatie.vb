Imports LogiSalDataClasses
Imports LogiSal.GeneralFunctions
Imports LogiSal.Constants

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'Werknemer gegevens 

	''' <summary>
	''' Each Enter handler first resets the shared error context (Fase and ErBnaam), so that a later
	''' error report does not show a step from another handler. It then passes the routine named in
	''' its BeginInvoke call to the message queue, and that routine runs after the Enter event has
	''' finished rather than inside it.
	''' </summary>
	Private Sub txt_LevensloopBegunstigde_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopBegunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectLifeCourseBeneficiary))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_LevensloopBegunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_LevensloopBic_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopBic.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectLifeCourseBic))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_LevensloopBic_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_LevensloopOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopOmschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectLifeCourseDescription))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_LevensloopOmschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_LevensloopWoonplaats_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopWoonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectLifeCourseCity))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_LevensloopWoonplaats"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto1Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Begunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet1Beneficiary))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto1Begunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto1Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Omschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet1Description))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto1Omschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto1Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Woonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet1City))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto1Woonplaats_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto2Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Begunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet2Beneficiary))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto2Begunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto2Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Omschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet2Description))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto2Omschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto2Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Woonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet2City))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto2Woonplaats_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto3Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Begunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet3Beneficiary))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto3Begunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto3Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Omschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet3Description))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto3Omschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Netto3Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Woonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectNet3City))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_Netto3Woonplaats_Enter"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Follows the same reset-then-BeginInvoke pattern as the other Enter handlers, with
	''' SelectPolicyNumber as the queued routine.
	''' </summary>
	Private Sub txt_PolisNummer_Enter(sender As Object, e As EventArgs) Handles txt_PolisNummer.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectPolicyNumber))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_PolisNummer_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_ReserveBegunstigde_Enter(sender As Object, e As EventArgs) Handles txt_ReserveBegunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectReserveBeneficiary))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_ReserveBegunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_ReserveBic_Enter(sender As Object, e As EventArgs) Handles txt_ReserveBic.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectReserveBic))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_ReserveBic_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_ReserveOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_ReserveOmschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectReserveDescription))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_ReserveOmschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_ReserveWoonplaats_Enter(sender As Object, e As EventArgs) Handles txt_ReserveWoonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectReserveCity))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_ReserveWoonplaats_Enter"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Follows the same reset-then-BeginInvoke pattern, with SelectInsurerZfw as the queued
	''' routine.
	''' </summary>
	Private Sub txt_VerzekeraarZfw_Enter(sender As Object, e As EventArgs) Handles txt_VerzekeraarZfw.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectInsurerZfw))
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_VerzekeraarZfw_Enter"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Writes the looked-up bank code into controlTo only when the result is exactly 8 characters.
	''' Any other length, including an empty result, leaves the box's existing text as it was. For
	''' example, an 11-character result does not replace the current value.
	''' </summary>
	Private Sub GetBicNummer(IbanNummer As String, controlTo As TextBox)
		Dim BicNummer = ""
		Try
			Fase = 0
			ErBnaam = ""
			BicNummer = bicNummers.GetBicNummer(IbanNummer)
			If BicNummer.Length = 8 Then
				controlTo.Text = BicNummer
			End If
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-GetBicNummer"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Reacts to a new choice in cbo_InvloedVerzekeringsPlicht. It may set the income code in
	''' Emp(70) and rebuild the flag strings in Emp(94) and Emp(95). It can also switch a wage-code
	''' record in WG and write it back. Fase is raised before each stage, so after an exception it
	''' holds the last stage reached.
	''' </summary>
	Private Sub lst_InvloedVerzPlicht_SelectedIndexChanged(sender As Object, e As EventArgs)
		Dim NwWgCode As Integer
		Dim schakelaarsWg As String = ""
		Dim schakelaarsWn As String = ""
		NwWgCode = 0
		Try
			ErBnaam = ""
			Fase = 0
			' Skips everything while the form is being filled, so that loading an employee never
			' prompts or changes data.
			If FormLoad Then Exit Sub
			' Nothing changed if the selection equals the stored value in sociaalInformatie, so no
			' prompt is shown.
			If cbo_InvloedVerzekeringsPlicht.SelectedIndex = sociaalInformatie.invloedVerzekeringsPlicht Then Exit Sub

			Fase = 555
			Select Case cbo_InvloedVerzekeringsPlicht.SelectedIndex
				Case 3
					'DGA, familielid met 17
					Fase = 653
					' Answering No leaves the sub at once, so no data changes. This exit also
					' skips the income-code check near the end.
					If MessageBox.Show("U heeft deze werknemer DGA gemaakt." & Environment.NewLine &
									   "Voor een DGA die statutair bestuurder is, is de Zvw-bijdrage van toepassing." & Environment.NewLine &
									   "Wilt u dat LogiSal nu de Zvw-bijdrage activeert en de Zvw-wg uitzet?" & Environment.NewLine &
									   "Dan wordt ook de inkomenscode bij Fiscaal > Fiscale vragen op 17 gezet." & Environment.NewLine &
									   "Lees meer over het instellen van Zvw-bijdrage: Druk op F2.",
									   "DGA en Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
						Exit Sub
					Else
						'Zet het vraagteken      
						'Schrijf de efingegevens
						Fase = 657
						' The income code is stored as text in Emp(70), and the combo index is
						' derived from it through SetInkomensCode.
						Emp(70) = "17"
						cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
						' Builds two new 30-character flag strings, one character per position.
						' Positions 10 to 19 get "1" or "0" depending on whether the linked WG
						' record holds "WNSZVWV*". All other positions copy the existing
						' character, so Emp(94) and Emp(95) must already be at least 30 characters
						' long.
						For iWgr As Integer = 0 To 29
							If iWgr >= 10 And iWgr <= 19 Then
								' 52 + iWgr * 30 equals (iWgr + 1) * 30 + 22, which is slot 22 of
								' record iWgr + 1. For example, iWgr = 12 reads WG(412), slot 22
								' of record 13.
								If WG(52 + iWgr * 30) = "WNSZVWV*" Then
									schakelaarsWg += "1"
									schakelaarsWn += "1"
								Else
									schakelaarsWg += "0"
									schakelaarsWn += "0"
								End If
							Else
								schakelaarsWg += Emp(94).Substring(iWgr, 1)
								schakelaarsWn += Emp(95).Substring(iWgr, 1)
							End If
						Next
						Emp(94) = schakelaarsWg
						Emp(95) = schakelaarsWn
						'Werk de WG-stam bij
						'Het Nummer van de nieuwe WG-code ophalen
						Fase = 271
						' Scans records 1 to 20 for the first one whose slot 22 is "WNSZVWV*".
						' Slot 21 of that record is checked next.
						For i As Integer = 1 To 20
							If WG(i * 30 + 22) = "WNSZVWV*" Then
								'Onthoud het nummer
								NwWgCode = i
								Exit For
							End If
						Next
						Fase = 272
						'Als de WGCODE gevonden is en de vraagtekens zijn gezet dan gaat de WG-stam bijgewerkt worden.
						If NwWgCode <> 0 AndAlso WG(NwWgCode * 30 + 21) = "N" Then
							'Als de WGCODE gevonden is en de vraagtekens zijn gezet dan gaat de WG-stam bijgewerkt worden.
							WG(NwWgCode * 30 + 21) = "J"
							'Het wegschrijven van de WG-code in WG
							SchrijfWgStam()
						End If
						' Called after Emp(94) and Emp(95) are rewritten.
						SetTabInstelling()
						chk_ZwVerzekerd.Checked = False
					End If
				Case 1
					'Familielid
					For iWgr As Integer = 0 To 29
						If iWgr >= 10 And iWgr <= 19 Then
							If WG(52 + iWgr * 30) = "WNSZVWV*" Or WG(52 + iWgr * 30) = "WNSZVW*" Then
								schakelaarsWg += Emp(94).Substring(iWgr, 1)
								schakelaarsWn += Emp(95).Substring(iWgr, 1)
							Else
								schakelaarsWg += "0"
								schakelaarsWn += "0"
							End If
						Else
							schakelaarsWg += Emp(94).Substring(iWgr, 1)
							schakelaarsWn += Emp(95).Substring(iWgr, 1)
						End If
					Next
					Emp(94) = schakelaarsWg
					Emp(95) = schakelaarsWn
					SetTabInstelling()

					Fase = 657
					' Re-syncs the combo with Emp(70) without changing the stored code.
					cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))

					MessageBox.Show("U heeft deze werknemer familie van DGA gemaakt." & Environment.NewLine &
									   "U dient te bepalen of Zvw-Wg of Zvw-Bijdrage van toepassing is." & Environment.NewLine &
									   "U regelt dat op de tab Instelling." & Environment.NewLine &
									   "U leest meer over het instellen van Zvw op F2." & Environment.NewLine &
									   "Controleer ook de inkomenskode bij Fiscaal > Fiscale vragen.")
			End Select

			'Inkomens code 17 naar 15 terug.
			Fase = 700
			' Any choice other than index 1 or 3 turns an income code of "17" back into "15". For
			' example, choosing index 0 while Emp(70) is "17" stores "15" and moves
			' cbo_InkomensCode to match. The plain And evaluates all three tests every time.
			If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 1 And
				cbo_InvloedVerzekeringsPlicht.SelectedIndex <> 3 And
				Emp(70) = "17" Then
				Emp(70) = "15"
				cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
			End If
			Exit Sub
		Catch ex As Exception
			ErModule = "Emp-frm_Werknemer-lst_InvloedVerzPlicht_SelectedIndexChanged"
			ErPres()
		End Try

	End Sub

	''' <summary>
	''' Sorts wage-code entries 1 to WlkLaatste in place, in ascending order of the numeric value of
	''' row 1. Row 2 is swapped along with row 1 so each pair stays together, and index 0 is never
	''' touched.
	''' </summary>
	Private Sub SorteerLoonCodes()
		Dim txtWlk As String
		Dim iWlk1, iWlk2 As Integer

		Try
			Fase = 0
			ErBnaam = ""

			' For each position, every later entry that is smaller is swapped in, so the position
			' ends up holding the smallest remaining key. An empty or single-entry list does
			' nothing.
			For iWlk1 = 1 To WlkLaatste
				For iWlk2 = iWlk1 To WlkLaatste
					' Val compares the keys as numbers, so "5", "12", "30" sort in that order,
					' where a string comparison would give "12", "30", "5". Text that does not
					' start with a number evaluates to 0 and sorts first.
					If Val(Wlk(1, iWlk2)) < Val(Wlk(1, iWlk1)) Then
						txtWlk = Wlk(1, iWlk1)
						Wlk(1, iWlk1) = Wlk(1, iWlk2)
						Wlk(1, iWlk2) = txtWlk

						txtWlk = Wlk(2, iWlk1)
						Wlk(2, iWlk1) = Wlk(2, iWlk2)
						Wlk(2, iWlk2) = txtWlk

					End If
				Next
			Next

		Catch ex As Exception
			ErModule = "Emp-frm_Werknemer-SorteerLoonCodes"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Passes False to MedewerkerScrollActions.
	''' </summary>
	Private Sub Cmd_Vorige_Click(sender As Object, e As EventArgs) Handles Cmd_Vorige.Click
		Try
			ErBnaam = ""
			Fase = 0

			MedewerkerScrollActions(False)

		Catch ex As Exception
			ErModule = "Emp-frm_Werknemer-cmd_Vorige_Click"
			ErPres()
		End Try
	End Sub


	''' <summary>
	''' Passes True to MedewerkerScrollActions.
	''' </summary>
	Private Sub Cmd_Volgende_Click(sender As Object, e As EventArgs) Handles Cmd_Volgende.Click
		Try
			ErBnaam = ""
			Fase = 0

			MedewerkerScrollActions(True)

		Catch ex As Exception
			ErModule = "Emp-frm_Werknemer-cmd_Volgende_Click"
			ErPres()
		End Try
	End Sub

	Private Sub txt_Postcode_Enter1(sender As Object, e As EventArgs) Handles txt_Postcode.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectPostalCode))
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txt_Postcode_Enter1"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Upper-cases whatever is in the postcode box when it loses focus, so stored letters are
	''' always capitals whatever the user typed.
	''' </summary>
	Private Sub txt_Postcode_LostFocus(sender As Object, e As EventArgs) Handles txt_Postcode.LostFocus
		Try
			Fase = 0
			ErBnaam = ""
			txt_Postcode.Text = txt_Postcode.Text.ToUpper
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txtPcLostFocus"
			ErPres()
		End Try
	End Sub

	Private Sub txt_BankSpaarBic_Enter(sender As Object, e As EventArgs) Handles txt_BankSpaarBic.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectSavingsBic))
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txt_BankSpaarBic_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_BankSpaarOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_BankSpaarOmschrijving.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectSavingsDescription))
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txt_BankSpaarOmschrijving_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_BankSpaarBegunstigde_Enter(sender As Object, e As EventArgs) Handles txt_BankSpaarBegunstigde.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectSavingsBeneficiary))
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txt_BankSpaarBegunstigde_Enter"
			ErPres()
		End Try
	End Sub

	Private Sub txt_BankSpaarWoonplaats_Enter(sender As Object, e As EventArgs) Handles txt_BankSpaarWoonplaats.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(New Action(AddressOf SelectSavingsCity))
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - txt_BankSpaarWoonplaats_Enter"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' When the account box reports no IBAN error, the BIC is looked up from its text. When it does
	''' report an error, the BIC box is cleared, so a bank code never remains beside an account
	''' flagged as invalid.
	''' </summary>
	Private Sub lgs_Netto1RekNr_Leave(sender As Object, e As System.EventArgs) Handles lgs_Netto1RekNr.Leave
		Try
			ErBnaam = ""
			Fase = 0
			If lgs_Netto1RekNr.ibanFout = False Then
				GetBicNummer(lgs_Netto1RekNr.Text, txt_Netto1Bic)
			Else
				txt_Netto1Bic.Text = ""
			End If
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - lgs_Netto1RekNr_Leave"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Same as the first net-pay account, but fills txt_Netto2Bic.
	''' </summary>
	Private Sub lgs_Netto2RekNr_Leave(sender As Object, e As System.EventArgs) Handles lgs_Netto2RekNr.Leave
		Try
			ErBnaam = ""
			Fase = 0
			If lgs_Netto2RekNr.ibanFout = False Then
				GetBicNummer(lgs_Netto2RekNr.Text, txt_Netto2Bic)
			Else
				txt_Netto2Bic.Text = ""
			End If
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - lgs_Netto2RekNr_Leave"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' Same as the first net-pay account, but fills txt_Netto3Bic.
	''' </summary>
	Private Sub lgs_Netto3RekNr_Leave(sender As Object, e As System.EventArgs) Handles lgs_Netto3RekNr.Leave
		Try
			ErBnaam = ""
			Fase = 0
			If lgs_Netto3RekNr.ibanFout = False Then
				GetBicNummer(lgs_Netto3RekNr.Text, txt_Netto3Bic)
			Else
				txt_Netto3Bic.Text = ""
			End If
		Catch ex As Exception
			ErModule = "Emp - frm_Werknemer - lgs_Netto3RekNr_Leave"
			ErPres()
		End Try
	End Sub

End Class
