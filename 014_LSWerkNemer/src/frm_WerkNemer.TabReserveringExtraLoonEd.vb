Imports LogiSal_Lonen
Imports LogiSal

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the wage-code list used per reservation and the list of nine reservations. It then
    ''' selects the first reservation, which through the SelectedIndexChanged handler fills the
    ''' option controls.
    ''' </summary>
    Private Sub SetTabReservering()
        Try
            GeneralFunctions.ErBnaam = ""
            ' Fase is moved to 8 and 11 below, so when the Catch runs it holds the last step
            ' reached.
            GeneralFunctions.Fase = 0

            ' This visibility lasts only until ReserveringenActies runs for the selected
            ' reservation; there the cleaning sector (Schoonmaak) is not among the sectors that
            ' show the list.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw _
           Or currentSector = eSector.sectorSchoonmaak Or currentSector = eSector.sectorUitzend Then
                lst_LoonCodeBouwL.Visible = True
                lbl_LoonCodeBouwL.Visible = True
            Else
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            End If

            GeneralFunctions.Fase = 8
            lst_LoonCodeBouwL.Items.Clear()
            ' Item 0 is the "not applicable" choice, so list position k+1 matches LK entry k.
            ' ReserveringenActies relies on this by selecting the stored code plus one.
            lst_LoonCodeBouwL.Items.Add("Niet van toepassing")
            ' All 100 entries are added, blank ones too, so positions never shift. For example, an
            ' LK(1, 5) of "5" gives an item starting with "105 " followed by LK(2, 5), at position
            ' 6.
            For i As Integer = 0 To 99
                lst_LoonCodeBouwL.Items.Add((GeneralFunctions.ConvertToInt32(GeneralFunctions.LK(1, i)) + 100).ToString & " " & GeneralFunctions.LK(2, i))
            Next
            GeneralFunctions.Fase = 11

            ' Oude holds "VanFormLoad" only while the reservation list is refilled and its first
            ' item selected; it is cleared again right after.
            GeneralFunctions.Oude = "VanFormLoad"

            ' WERKGEVER - RESERVERINGEN

            lst_Reserveringen.Items.Clear()
            ' Item k of the list is reservation k+1, which is why the handler passes SelectedIndex
            ' + 1. The text comes from column 2 of ResStam.
            For i As Integer = 1 To 9
                lst_Reserveringen.Items.Add(i.ToString & " " & GeneralFunctions.ResStam(i, 2))
            Next i

            ' Clear leaves no selection, so this assignment always counts as a change. It fires
            ' lst_ResNamen_SelectedIndexChanged for reservation 1.
            lst_Reserveringen.SelectedIndex = 0


            GeneralFunctions.Oude = ""

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - SetTabReservering"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Copies Emp positions 20, 22, 23 and 24 one to one into the four message boxes.
    ''' </summary>
    Private Sub SetTabExtra()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            txt_Boodschap.Text = GeneralFunctions.Emp(20)
            txt_BGOmschrijving.Text = GeneralFunctions.Emp(22)
            txt_BGWaarde.Text = GeneralFunctions.Emp(23)
            txt_BoodschapSlip.Text = GeneralFunctions.Emp(24)

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - SetTabExtra"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the fixed-pay tab: the wage-code list, the info label, the grid, the salary and hourly
    ''' fields, and the fixed yearly amount. It ends with BerekenUurloon, so derived hourly values
    ''' follow the loaded figures.
    ''' </summary>
    Private Sub SetTabLoonEd()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            GeneralFunctions.Fase = 8
            ' The list is filled only on the first call, so reopening the tab adds no duplicates.
            ' Blank names are skipped here, so unlike lst_LoonCodeBouwL, positions do not follow
            ' LK indices.
            If lst_LoonCodes.Items.Count = 0 Then
                For i As Integer = 0 To 99
                    If GeneralFunctions.LK(2, i).Trim.Length <> 0 Then
                        lst_LoonCodes.Items.Add((GeneralFunctions.ConvertToInt32(GeneralFunctions.LK(1, i)) + 100).ToString & " " & GeneralFunctions.LK(2, i))
                    End If
                Next
            End If

            GeneralFunctions.Fase = 18
            ' The info label shows only when WlkLaatste is zero or negative.
            If GeneralFunctions.WlkLaatste > 0 Then
                lbl_ToevoegenInfo.Visible = False
            Else
                lbl_ToevoegenInfo.Visible = True
            End If

            GeneralFunctions.Fase = 26
            VulGridLoonCodes()


            GeneralFunctions.Fase = 64
            lgs_SchaalSalarisVoltijd.AddValue(GeneralFunctions.Emp(91))
            lgs_LoonDagenWeek.AddValue(GeneralFunctions.Emp(92))
            lgs_UrenWeek.AddValue(GeneralFunctions.Emp(93))
            ' Emp(90) is used directly as the list position. A value outside the list's range
            ' throws, and the Catch then skips the remaining fields, the fixed yearly amount and
            ' BerekenUurloon.
            lst_TabelPeriode.SelectedIndex = GeneralFunctions.ConvertToInt32(GeneralFunctions.Emp(90))

            lgs_AfwijkendBrutoUurLoon.AddValue(GeneralFunctions.Emp(97))
            lgs_AfwijkendNettoUurLoon.AddValue(GeneralFunctions.Emp(98))

            ' VastLoonActies sets the visibility of the fixed yearly controls first. For the two
            ' building sectors the block below then overrides it: the box is always shown, the
            ' button hidden and the label text replaced.
            VastLoonActies()
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                ' IndexOf finds the marker anywhere in Emp(57), but Substring(9) always drops the
                ' first nine characters, the length of "VEUBEDRAG". For "VEUBEDRAG1500" the box
                ' gets "1500".
                If GeneralFunctions.Emp(57).IndexOf("VEUBEDRAG") <> -1 Then
                    lgs_VastJaarLoon.AddValue(GeneralFunctions.Emp(57).Substring(9))
                End If
                lgs_VastJaarLoon.Visible = True
                cmd_VastLoon.Visible = False
                lbl_VastJaarLoon.Text = "Vaste eindejaarsuitkering"
                lbl_VastJaarLoon.Visible = True
            End If

            ' Emp(56) is turned into an integer and then a Boolean, so any non-zero number checks
            ' the box and 0 leaves it clear.
            chk_GeenLoonheffing.Checked = Convert.ToBoolean(GeneralFunctions.ConvertToInt32(GeneralFunctions.Emp(56)))
            BerekenUurloon()

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - SetTabLoonEd"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the tab index to its help text. An index outside 0 to 8 matches no Case, so Titel stays
    ''' empty and the label is blanked.
    ''' </summary>
    Private Sub SetFormTitel(TabIndex As Integer)
        Dim Titel As String = ""
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            Select Case TabIndex
                Case 0
                    Titel = "in WERKNEMER kunt u veel persoonlijke informatie plaatsen." & Environment.NewLine & _
                        "U kunt bladeren door de werknemers (van deze werkgever) met de navigatieknoppen (met pijlen) aan de recherkant." & Environment.NewLine & _
                        "De tekst in dit blokje wijzigt als u een andere tab kiest. Druk op F2 voor meer informatie."


                Case 1
                    Titel = "Vul hier de gegevens in van de verschillende bankrekeningen." & Environment.NewLine & _
                        "Als de gegevens niet anders zijn dan die op de tab Algemeen dan mag u de velden Begunstigde en Woonplaats leeglaten." & Environment.NewLine & _
                        "Bij omschrijving kunt u bijvoorbeeld een polisnummer invullen." & Environment.NewLine & _
                        "U kunt een rekeningnummer aan een loonkode koppelen. Dan komt bank/bedrag extra onderaan de slip en in de betaalstaat."


                Case 2
                    Titel = "Deze informatie is van belang voor het UWV. " & Environment.NewLine & _
                        "Als u kiest voor DGA dan worden geen sociale lasten meer ingehouden." & Environment.NewLine & _
                        "En wordt de inkomenscode bij FISCAAL op 17 gezet." & Environment.NewLine & _
                        "Code Cao heeft nergens invloed binnen LogiSal. Het is puur statistiek voor het UWV."

                Case 3
                    Titel = "De rubriek loonheffingskorting moet u invullen. " & Environment.NewLine & _
                      "Vergeet niet de andere subtabs en vooral de FISCALE VRAGEN door te lopen." & Environment.NewLine & _
                      "Het verhaal bij 'Bijzonder Tarief voor de loonheffing' is belangrijk genoeg om goed te lezen." & Environment.NewLine & _
                      "Druk op F2 voor meer informatie."

                Case 4
                    Titel = "Hier kunt u de loonkostenvoordeelregelingen aan/uit zetten." & Environment.NewLine & _
                      "Deze instelling gaat mee met de boeking." & Environment.NewLine & _
                      "En vervolgens gaat het vanuit de boeking in de loonaangifte." & Environment.NewLine & _
                      "Als u het wilt corrigeren zult u dus ook de boeking over moeten doen."

                Case 5
                    Titel = "U kunt de INHOUDINGEN per werknemer nog eens uit zetten." & Environment.NewLine & _
                      "De inhoudingen die lichtgekleurd zijn staan bij de Werkgever al uit." & Environment.NewLine & _
                      "LET OP: Als alle werknemersverzekeringen uit staan zet LogiSal ook het Svloon uit." & Environment.NewLine & _
                      "LET OP: Als Zvw beiden uit staan zet logiSal ook het Zvwloon uit."


                Case 6
                    Titel = "U kunt maximaal 9 reserveringen activeren per werkgever. Dit doet u via Werkgever tab Reserveringen." & Environment.NewLine & _
                      "Klik op de reservering waarvan u de instellingen wilt zien/wijzigen." & Environment.NewLine & _
                      "Bij de reservering VAKANTIEGELD kunt u de beginstand (per 1 januari) van de werknemer invullen." & Environment.NewLine & _
                      "De 9e reservering gaat over snipperuren of dagen: aantallen dus en geen geld." & Environment.NewLine & _
                      "Zoek in de Help (F1) op snipperuren voor meer informatie over dit onderwerp."


                Case 7
                    Titel = "U kunt hier vrije tekst (informatie) opnemen die voor u en/of de werknemer van belang is." & Environment.NewLine & _
                      "Het onderste gedeelte wordt bijvoorbeeld gebruikt voor een aanduiding zoals: CAO-groep     IV-A" & Environment.NewLine & _
                      "Via de knop 'Uw bestand' kunt u een map opnen met bestand(en) van de desbetreffende werknemer."

                Case 8
                    Titel = "Kies eerst de betaaltermijn en het standaard aantal dagen en uren per week." & Environment.NewLine & _
                        "Ook een parttimer en een uurloner hebben een standaard aantal dagen/uren. En als u ze niet weet laat u dagen op 5 en uren op 40 staan." & Environment.NewLine & _
                        "Indien van toepassing kunt u een schaalsalaris voor voltijd invullen. LogiSal berekent dan zelf het salaris bij bereken. U gebruikt dan looncode 100 niet." & Environment.NewLine & _
                        "Bij looncodes kunt u een tijdvakloon of een uurloon toevoegen. En natuurlijk andere looncodes die vast zijn voor deze werknemer. Variabele looncodes " & Environment.NewLine & _
                        "(zoals overuren) kunt u bij BEREKEN invullen."
            End Select

            lbl_FormTitle.Text = Titel
        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - SetFormTitel"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub tbc_WerkNemer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbc_WerkNemer.SelectedIndexChanged
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0
            ' Runs on every tab switch, so the help label always follows the selected tab.
            SetFormTitel(tbc_WerkNemer.SelectedIndex)

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - tbc_WerkNemer_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the fixed yearly pay controls are shown by scanning WG for a qualifying
    ''' entry. It loads Emp(57) into the box only when one is found.
    ''' </summary>
    Private Sub VastLoonActies()
        Dim LoonGevonden As Boolean = False
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            GeneralFunctions.Fase = 66
            'Controleren of er Afwijkende looncodes zijn voor deze Werknemer
            GeneralFunctions.Fase = 68
            ' Entries are 30 positions apart, and i = 10 to 19 are skipped. For i = 0 the test
            ' reads WG(51) and WG(67); for i = 20 it reads WG(651) and WG(667).
            For i As Integer = 0 To 29
                If i < 10 OrElse i > 19 Then
                    ' An entry qualifies when its first value is "J" and its second reads as a
                    ' number above 10. Val gives 0 for text that does not start with a number, so
                    ' such entries never qualify.
                    If WG(51 + (i * 30)) = "J" AndAlso Val(WG(67 + (i * 30))) > 10 Then
                        ' The loop stops at the first match, since one is enough to show the
                        ' controls.
                        LoonGevonden = True
                        Exit For
                    End If
                End If
            Next i

            If LoonGevonden Then
                lgs_VastJaarLoon.AddValue(GeneralFunctions.Emp(57))
            End If

            ' All three controls share one flag, so they are shown or hidden together. With no
            ' match the box keeps whatever value it held before.
            lgs_VastJaarLoon.Visible = LoonGevonden
            lbl_VastJaarLoon.Visible = LoonGevonden
            cmd_VastLoon.Visible = LoonGevonden

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - BepalenSector"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies Emp into CumEmp at the same positions: 102, 104, 107, 110, 161 and 162, plus the
    ''' ranges 121 to 130, 131 to 160, 171 to 180 and 181 to 210.
    ''' </summary>
    Private Sub EmployeeTotalenVullen()
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            CumEmp(104) = GeneralFunctions.Emp(104)
            CumEmp(107) = GeneralFunctions.Emp(107)
            CumEmp(102) = GeneralFunctions.Emp(102)
            CumEmp(110) = GeneralFunctions.Emp(110)
            CumEmp(162) = GeneralFunctions.Emp(162)
            CumEmp(161) = GeneralFunctions.Emp(161)

            ' One loop covers two ranges of 30: for i = 1 it copies positions 131 and 181, for i =
            ' 30 positions 160 and 210.
            For i As Integer = 1 To 30
                CumEmp(130 + i) = GeneralFunctions.Emp(130 + i)
                CumEmp(180 + i) = GeneralFunctions.Emp(180 + i)
            Next
            For i As Integer = 1 To 10
                CumEmp(120 + i) = GeneralFunctions.Emp(120 + i)
                CumEmp(170 + i) = GeneralFunctions.Emp(170 + i)
            Next
        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - EmployeeTotalenVullen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' When FormLoad is False, it first calls EmployeeReserveringenToArray while the check boxes
    ''' and number boxes still show VorigeReservering. ReserveringenActies then overwrites them with
    ''' the newly chosen reservation.
    ''' </summary>
    Private Sub lst_ResNamen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Reserveringen.SelectedIndexChanged
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            If Not FormLoad Then
                EmployeeReserveringenToArray()
            End If

            ' SelectedIndex 0 is reservation 1. The group box caption then takes the selected
            ' item's text.
            ReserveringenActies(lst_Reserveringen.SelectedIndex + 1)

            grb_ReserveringenOpties.Text = lst_Reserveringen.SelectedItem.ToString

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - lst_ResNamen_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows one reservation's settings. Column 1 of ResStam decides whether the options appear at
    ''' all. The Emp entry at 110 plus the reservation number is a fixed-width text read by
    ''' position, and column 9 of ResStam chooses amount mode (11 to 15) or percentage mode.
    ''' </summary>
    Private Sub ReserveringenActies(ByVal ReserveringIndex As Integer)
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            'Controle om te zien of reservering wel mag.
            If ResStam(ReserveringIndex, 1) = "J" Then
                grb_ReserveringenOpties.Visible = True
                lbl_GeenReservering.Visible = False
            Else
                grb_ReserveringenOpties.Visible = False
                lbl_GeenReservering.Visible = True
                lbl_GeenReservering.Top = grb_ReserveringenOpties.Top
                lbl_GeenReservering.Left = grb_ReserveringenOpties.Left
            End If

            'CHECKBOXEN VULLEN VOor EMSPLOYEE RESERVERING
            'Check voor lege string.
            If Emp(110 + ReserveringIndex).Length <= 0 Then
                chk_ReserveringPrinten.Checked = False
                chk_ReserveringToepassen.Checked = False
                chk_ReserveringVrijval.Checked = False
                lst_LoonCodeBouwL.SelectedIndex = 0
                'Default op ja voor nieuwe werknemers. Anders weet hij/zij snipperuren niet. Ouwe werknemers halen we eruit hier. 
                chk_ReserveringOpbouw.Checked = True
            Else
                ' Stored layout: character 0 is apply, 1 is print and 2 is release, each "J" for
                ' checked; characters 3 and 4 hold a wage code; characters 5 to 9 hold the
                ' percentage. Any other character means unchecked.
                If Emp(110 + ReserveringIndex).Substring(1, 1) = "J" Then chk_ReserveringPrinten.Checked = True Else chk_ReserveringPrinten.Checked = False
                If Emp(110 + ReserveringIndex).Substring(0, 1) = "J" Then chk_ReserveringToepassen.Checked = True Else chk_ReserveringToepassen.Checked = False
                If Emp(110 + ReserveringIndex).Substring(2, 1) = "J" Then chk_ReserveringVrijval.Checked = True Else chk_ReserveringVrijval.Checked = False
                ' A stored code of "07" selects position 8, which is LK entry 7 because of the
                ' leading "not applicable" item. "00" or a non-numeric code selects position 0.
                If Val(Emp(110 + ReserveringIndex).Substring(3, 2)) > 0 Then lst_LoonCodeBouwL.SelectedIndex = GeneralFunctions.ConvertToInt32(Val(Emp(110 + ReserveringIndex).Substring(3, 2)) + 1) Else lst_LoonCodeBouwL.SelectedIndex = 0
                ' Characters 5 to 9 equal to "00999" clear the build-up box; any other value
                ' checks it.
                If Emp(110 + ReserveringIndex).Substring(5, 5) = "00999" Then chk_ReserveringOpbouw.Checked = False Else chk_ReserveringOpbouw.Checked = True
            End If

            ' Column 5 of ResStam only enables or disables the print box. The checked state set
            ' above is kept either way.
            If ResStam(ReserveringIndex, 5) = "J" Then
                chk_ReserveringPrinten.Enabled = True
            Else
                chk_ReserveringPrinten.Enabled = False
            End If

            ' A column 9 value above 15 shows the build-up box and hides the wage-code list. At 15
            ' or below, the list depends on the sector, and Uitzend is included here.
            If Val(ResStam(ReserveringIndex, 9)) > 15 Then
                chk_ReserveringOpbouw.Visible = True
            Else
                chk_ReserveringOpbouw.Visible = False
            End If

            If Val(ResStam(ReserveringIndex, 9)) > 15 Then
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            Else
                If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw _
              Or currentSector = eSector.sectorUitzend Then
                    lst_LoonCodeBouwL.Visible = True
                    lbl_LoonCodeBouwL.Visible = True
                Else
                    lst_LoonCodeBouwL.Visible = False
                    lbl_LoonCodeBouwL.Visible = False
                End If
            End If

            'Personeel berekening 
            lgs_ReserveringPB.Reset()
            ' Val reads column 9 as a number, or 0 when it is not numeric, which falls into
            ' percentage mode.
            Dim SpecialResCode As Integer = GeneralFunctions.ConvertToInt32(Val(ResStam(ReserveringIndex, 9)))
            ' The per-employee figure is shown only while build-up is checked; otherwise the Reset
            ' above leaves the box empty.
            If chk_ReserveringOpbouw.Checked Then
                ' Amount mode reads characters 10 to 16. For "0012345", Val("00123") gives 123 and
                ' the last two characters add ".45", so the box gets "123.45".
                If SpecialResCode >= 11 And SpecialResCode <= 15 Then 'Dus SpecResCode uit de standaard tarief modus.
                    lbl_ReserveringPB.Text = "Bedrag = " & ResStam(ReserveringIndex, 10) & " Eventueel afwijkend bedrag vd werknemer:"
                    If Emp(110 + ReserveringIndex).Length >= 17 Then
                        Dim Temptext As String = Emp(110 + ReserveringIndex).Substring(10, 7)               'Uitknippen van de persBereken
                        lgs_ReserveringPB.AddValue(Val(Temptext.Substring(0, 5)).ToString & "." & Temptext.Substring(Temptext.Length - 2, 2))
                    End If
                Else 'Percentage weergeven.
                    ' Percentage mode reads characters 5 to 9. "01250" becomes Val("012") = 12
                    ' plus ".50", giving "12.50".
                    lbl_ReserveringPB.Text = "% = " & ResStam(ReserveringIndex, 10) & " Eventueel afwijkend % vd werknemer:"
                    If Emp(110 + ReserveringIndex).Length > 10 Then
                        Dim Temptext As String = Emp(110 + ReserveringIndex).Substring(5, 5)               'Uitknippen van de persBereken
                        lgs_ReserveringPB.AddValue(Val(Temptext.Substring(0, 3)).ToString & "." & Temptext.Substring(Temptext.Length - 2, 2))
                    End If
                End If
            End If

            'Opbouw of begin van boekjaar bedrag.
            Dim Temptext2 As String, teval As Double
            lgs_ReserveringBegin.Reset()
            ' The opening balance is read from fixed positions and divided by 100. With a trailing
            ' "-", characters 15 to 22 are read and negated; otherwise characters 17 to 23 are
            ' read, so "0012345" there gives 123.45. The entry must be at least 24 characters long
            ' (23 with a trailing minus), or Substring throws and the Catch ends the method before
            ' VorigeReservering is updated.
            If Emp(110 + ReserveringIndex).Length > 0 Then
                If Emp(110 + ReserveringIndex).Substring(Emp(110 + ReserveringIndex).Length - 1, 1) = "-" Then
                    Temptext2 = Emp(110 + ReserveringIndex).Substring(15, 8)
                    teval = (Val(Temptext2) / 100) * -1
                Else
                    teval = Val(Emp(110 + ReserveringIndex).Substring(17, 7)) / 100
                End If
                lgs_ReserveringBegin.AddValue(teval)
            End If

            ' Code 11 always ends with the build-up box hidden and unchecked, whatever the stored
            ' entry said.
            If SpecialResCode = 11 Then
                chk_ReserveringOpbouw.Visible = False
                chk_ReserveringOpbouw.Checked = False
            End If

            'Verberg Loonbouwl boven de 15. 
            'Visible de loonbouwl tonen voor nieuwe werknemers.
            If SpecialResCode > 15 Then
                lst_LoonCodeBouwL.Visible = False
                lbl_LoonCodeBouwL.Visible = False
            Else
                If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                    lst_LoonCodeBouwL.Visible = True
                    lbl_LoonCodeBouwL.Visible = True
                End If
            End If

            ' Set last, so it names the reservation now shown only when every step above
            ' succeeded.
            VorigeReservering = ReserveringIndex

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "frm_Werknemer - ReserveringsActies"
            GeneralFunctions.ErPres()
        End Try
    End Sub


End Class
