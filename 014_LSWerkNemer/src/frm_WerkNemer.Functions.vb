Imports LogiSal


Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the reservation whose settings EmployeeReserveringenToArray writes back, so the
    ''' encoded string lands in slot 110 plus this value of Emp and TydEmp, and its type is read
    ''' from ResStam row VorigeReservering.
    ''' </summary>
    Private VorigeReservering As Integer
    ''' <summary>
    ''' Set to True in cmd_Terug_Click only after the employee has passed the checks and been
    ''' written to file.
    ''' </summary>
    Private recordSaved As Boolean
    ''' <summary>
    ''' Set by BepaalSector when a qualifying code is found; it is never reset there, so once True
    ''' it forces the construction-finishing sector on every later call.
    ''' </summary>
    Private TochAO As Boolean
    ''' <summary>
    ''' Result of BepaalSector, read by NieuweWerkNemerActions to choose sector-specific defaults.
    ''' </summary>
    Private currentSector As eSector

    Friend WithEvents chk_ReserveringVrijval As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ReserveringOpbouw As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ReserveringPrinten As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ReserveringToepassen As System.Windows.Forms.CheckBox
    Friend WithEvents lst_LoonCodeBouwL As System.Windows.Forms.ListBox
    Friend WithEvents lst_TabelPeriode As System.Windows.Forms.ListBox
    Friend WithEvents cmd_WebImport As System.Windows.Forms.Button
    Friend WithEvents lgs_BsnNummer As LogiSal.LogiSalBsnBox
    Friend WithEvents lgs_DatumInDienst As LogiSal.LogiSalDateBox


#Region "FillForm"
    ''' <summary>
    ''' Packs the reservation tab into one fixed-width string: three J/N flags (apply, print,
    ''' release), a two-character wage code, a twelve-character amount field and a seven-character
    ''' starting balance, 24 characters in all, which matches the "JJJ  0000000000000000000"
    ''' defaults used for new employees.
    ''' </summary>
    Private Sub EmployeeReserveringenToArray()
        Dim Reservering As String
        Dim Positie As Integer
        Dim beginReservering As String

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            If chk_ReserveringToepassen.Checked Then
                Reservering = "J"
            Else
                Reservering = "N"
            End If

            If chk_ReserveringPrinten.Checked Then
                Reservering &= "J"
            Else
                Reservering &= "N"
            End If

            If chk_ReserveringVrijval.Checked Then
                Reservering &= "J"
            Else
                Reservering &= "N"
            End If

            ' List index 0 means no wage code and gives two spaces; otherwise the stored code is
            ' the index minus one, padded to two digits, so index 5 gives "04". Indexes above 100
            ' give three digits and fall back to two spaces.
            If lst_LoonCodeBouwL.SelectedIndex = 0 Then
                Reservering &= "  "
            Else
                GeneralFunctions.Oude = (lst_LoonCodeBouwL.SelectedIndex - 1).ToString()
                If GeneralFunctions.Oude.Length < 2 Then GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
                If GeneralFunctions.Oude.Length = 2 Then
                    Reservering &= GeneralFunctions.Oude
                Else
                    Reservering &= "  "
                End If
            End If

            ' The reservation's type from ResStam column 9 decides which half of the
            ' twelve-character amount field holds the amount.
            Positie = GeneralFunctions.ConvertToInt32(Val(ResStam(VorigeReservering, 9)))
            ' Types 11 to 15 keep the amount in the last seven digits: 12.34 becomes 1234 cents,
            ' "0000001234" is cut to "0001234", and the string gets "000000001234".
            If Positie >= 11 And Positie <= 15 Then
                '00-01-2006 Loonbeslag totaal aangepast voor nieuwe luniWet
                GeneralFunctions.Oude = "000000" & CStr(Math.Round(lgs_ReserveringPB.GetalAsDouble * 100, 0))
                Reservering = Reservering & "00000" & GeneralFunctions.Oude.Substring(GeneralFunctions.Oude.Length - 7, 7)
            Else
                GeneralFunctions.Oude = "000000" & CStr(Math.Round(lgs_ReserveringPB.GetalAsDouble * 100, 0))
                If (chk_ReserveringOpbouw.Visible = True) And (chk_ReserveringOpbouw.Checked = False) Then
                    GeneralFunctions.Oude = "00999"
                End If
                Reservering = Reservering & GeneralFunctions.Oude.Substring(GeneralFunctions.Oude.Length - 5, 5) & "0000000"
            End If

            beginReservering = lgs_ReserveringBegin.GetalAsFormatted
            ' For a String, comparing with Nothing in Visual Basic is also true for an empty
            ' string, so a blank box is stored as zero.
            If beginReservering = Nothing Then
                beginReservering = "0"
            Else
                ' A negative balance is stored with a trailing minus: "-12.5" has its sign
                ' stripped, becomes 1250 cents and then "1250-", which pads to "001250-".
                Positie = beginReservering.IndexOf("-")
                If Positie = -1 Then
                    beginReservering = Convert.ToString(Math.Round(Val(beginReservering) * 100, 0))
                Else
                    beginReservering = beginReservering.Substring(1, beginReservering.Length - 1)
                    beginReservering = CStr(Math.Round(Val(beginReservering) * 100, 0)) & "-"
                End If
            End If

            ' Pads to at least seven characters and keeps the last seven, so the starting balance
            ' always takes exactly seven positions.
            beginReservering = "000000" & beginReservering
            Reservering &= beginReservering.Substring(beginReservering.Length - 7, 7)

            ' The same string goes into both arrays so the working copy and the employee record
            ' agree.
            TydEmp(110 + VorigeReservering) = Reservering
            Emp(110 + VorigeReservering) = Reservering
        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl - frm_Werknemer - EmployeeReserveringenToArray"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills every tab from Emp; for a new employee the defaults are set first, so the tab setters
    ''' show those defaults instead of empty slots.
    ''' </summary>
    Private Sub EmployeeToForm()
        'trasporteert de waardes van de array emp naar het scherm.

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            GeneralFunctions.Fase = 2
            If NweEmp Then
                NieuweWerkNemerActions()
            End If


            GeneralFunctions.Fase = 4
            lbl_WerkNemerNummer.Text = "Nr. " & GeneralFunctions.EmpNr

            SetTabAlgemeen()
            SetTabBanken()
            SetTabSociaal()
            SetTabFiscaal()
            SetTabSubsidie()
            SetTabInstelling()
            SetTabReservering()
            SetTabExtra()
            SetTabLoonEd()


        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl - frm_Werknemer - EmployeeToForm"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets defaults for a new employee in Emp and on the form. When ArbeidsVerhouding2 is True,
    ''' the existing name data is kept and the employment fields are cleared; otherwise
    ''' employer-derived defaults are applied and OriEmp is emptied.
    ''' </summary>
    Private Sub NieuweWerkNemerActions()
        Dim Toets1 As String = ""
        Dim Toets2 As String = ""
        Dim j As Integer
        Dim Positie As Integer
        Dim Positie1 As Integer

        Dim DGA As Boolean
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            ' Records today as the creation date in dd-mm-yyyy form, with day and month padded to
            ' two digits.
            Emp(211) = Date.Now.Day.ToString.PadLeft(2, CChar("0")) & "-" & Date.Now.Month.ToString.PadLeft(2, CChar("0")) & "-" & Date.Now.Year

            If ArbeidsVerhouding2 = False Then
                Emp(93) = WG(18) 'Par. Jobcode = Par. Arbeidsursteln Cao = Par. LWI-code 
            End If

            ' Must run before the sector checks below, because it sets currentSector.
            BepaalSector()

            ' Construction employers start reservations 1, 2 and 4 fully switched on with zero
            ' amounts and no wage code.
            If currentSector = eSector.sectorBouw Or
               currentSector = eSector.sectorBouwAfbouw Then
                Emp(111) = "JJJ  0000000000000000000"
                Emp(112) = "JJJ  0000000000000000000"
                Emp(114) = "JJJ  0000000000000000000"

                If SectorID = "056" Then Emp(67) = "20" 'Oorsprong hug-Verz
            Else
                If currentSector = eSector.sectorSchoonmaak Then
                    olpInformatie.beroepenCode = "651"
                    olpInformatie.caoCode = "18"
                    olpInformatie.olpCode = "WNE"
                End If
            End If


            ' Slots 111 to 119 hold reservations 1 to 9; any reservation marked "J" in ResStam
            ' column 7 gets the fully switched-on default string.
            For j = 1 To 9
                If ResStam(j, 7) = "J" Then
                    Emp(110 + j) = "JJJ  0000000000000000000"
                End If
            Next

            ' ResStam column 29 forces only the third flag (release) to "J" and keeps the rest of
            ' the string, so these entries need at least three characters.
            For j = 1 To 9
                If ResStam(j, 29) = "J" Then
                    Emp(110 + j) = Emp(110 + j).Substring(0, 2) & "J" & Emp(110 + j).Substring(3)
                End If
            Next

            If ArbeidsVerhouding2 = False Then
                Emp(45) = WG(25)
            End If

            GeneralFunctions.Fase = 3
            If ArbeidsVerhouding2 = False Then
                GeneralFunctions.Fase = 271
                Positie1 = 0
                ' WG is read in 30-slot blocks, where block j's code is at 30*j+22. The last block
                ' whose code equals "WNSZVWV*" wins; zero means none was found.
                For j = 1 To 20
                    If WG((j * 30) + 22) = "WNSZVWV*" Then
                        Positie1 = j
                    End If
                Next
                GeneralFunctions.Fase = 272
                ' Only blocks 11 to 19 clear the matching character (Mid$ is 1-based) in Emp(94)
                ' and Emp(95), so these strings are indexed by block number.
                If Positie1 > 10 And Positie1 < 20 Then
                    Mid$(Emp(94), Positie1, 1) = "0"
                    Mid$(Emp(95), Positie1, 1) = "0"
                End If
            End If

            Emp(37) = EmpNr

            ' This branch runs once per flag setting: the flag is reset here, so a later call
            ' treats the employee as a plain new one.
            If ArbeidsVerhouding2 Then
                Emp(14) = ""
                Emp(15) = "00-00-0000"
                Emp(18) = "0"
                Emp(19) = "00-00-0000"
                Emp(44) = ""
                ArbeidsVerhouding2 = False
                For j = 111 To 119
                    Emp(j) = Emp(j).Substring(0, 17) & "0000000"
                Next

                lgs_ReserveringBegin.AddValue("0.00")
                lgs_UrenWeek.AddValue(WG(18))
                lst_Ontslag.SelectedIndex = -1
                txt_AchterNaam.Text = Emp(1)

                ' Pads the combined initials and prefix field so the ten-character Substring below
                ' cannot throw; the first ten characters are the initials and the rest is the
                ' prefix.
                If Emp(2).Length < 11 Then Emp(2) &= Space(10)
                GeneralFunctions.Fase = 6
                txt_VoorLetters.Text = Emp(2).Substring(0, 10).Trim
                If Emp(2).Length <= 10 Then
                    txt_VoorVoegsel.Text = ""
                Else
                    txt_VoorVoegsel.Text = Emp(2).Substring(10, Emp(2).Length - 10).Trim
                End If

                GeneralFunctions.sociaalInformatie.Less = 0


                NieuweEmployeeInIndex()

                cmd_WebImport.Visible = False
            Else
                cmd_WebImport.Visible = True

                ' For this office name, a complete example employee is filled in Emp and on the
                ' form.
                If instellingen.naamKantoor = "RENVOFEN" Then
                    Emp(1) = "Loginaam"
                    txt_AchterNaam.Text = Emp(1)
                    Emp(2) = "R"
                    txt_VoorLetters.Text = Emp(2)

                    Emp(3) = "Voorbeeldstraat"
                    txt_Straat.Text = Emp(3)

                    Emp(4) = "1"
                    txt_HuisNummer.Text = Emp(4)

                    Emp(5) = "1234 AB"
                    txt_Postcode.Text = Emp(5)

                    Emp(6) = "Amsterdam"
                    txt_PlaatsNaam.Text = Emp(6)

                    Emp(9) = "123456782"
                    lgs_BsnNummer.AddValue(Emp(9))

                    Emp(10) = "06/06/1967"
                    lgs_GeboorteDatum.AddValue(Emp(10), False)
                    ZieLeeftijd()


                    Emp(14) = "01/01/2012"
                    lgs_DatumInDienst.AddValue(Emp(14), False)

                    Emp(60) = "1" 'Fis
                    lst_LoonHeffingTijdvak1.SelectedIndex = 1


                    Emp(108) = "20000"
                    lgs_LoonLHVorigJaar.AddValue(Emp(108))
                    Emp(60) = "1"

                    Emp(11) = "0M"
                Else
                    lst_LoonHeffingTijdvak1.SelectedIndex = 0
                End If

                ' When WG(21) starts with "1", the table period defaults to list index 2, which is
                ' stored as "2" in Emp(90).
                If WG(21).Substring(0, 1) = "1" Then
                    Emp(90) = "2"
                    lst_TabelPeriode.SelectedIndex = 2
                End If

                ' For a ten-character value, this replaces only the fifth character with "1" and
                ' keeps the first four and last five.
                Emp(58) = Emp(58).Substring(0, 4) & "1" & Emp(58).Substring(Emp(58).Length - 5)


                Positie1 = 0
                GeneralFunctions.Fase = 271
                ' The DGA setup applies when the "WNSZVWV*" block has "J" at offset 21, the same
                ' flag SetInhoudingenWG uses to enable checkboxes, unless the "WNSZVW*" block also
                ' has "J" there.
                For j = 1 To 20
                    If WG((j * 30) + 22) = "WNSZVWV*" Then
                        Positie1 = j
                    End If
                Next
                GeneralFunctions.Fase = 272
                If Positie1 > 0 And Positie1 < 20 Then
                    If WG((Positie1 * 30) + 21) = "J" Then DGA = True
                End If

                Positie1 = 0
                For j = 1 To 20
                    If WG((j * 30) + 22) = "WNSZVW*" Then
                        Positie1 = j
                    End If
                Next
                If Positie1 > 0 And Positie1 < 20 Then
                    If WG((Positie1 * 30) + 21) = "J" Then DGA = False
                End If

                If DGA Then
                    ' Builds 30-character strings where position k is "1" only when block k's code
                    ' is "WNSZVWV*"; WG(52 + Positie*30) is the same offset-22 field for blocks 1
                    ' to 30.
                    For Positie = 0 To 29
                        If WG(52 + Positie * 30) = "WNSZVWV*" Then
                            Toets1 &= "1"
                            Toets2 &= "1"
                        Else
                            Toets1 &= "0"
                            Toets2 &= "0"
                        End If
                    Next

                    Emp(94) = Toets1
                    Emp(95) = Toets2
                    sociaalInformatie.invloedVerzekeringsPlicht = 3
                    sociaalInformatie.contractDuur = 1
                    sociaalInformatie.codeLagerLoon = 0
                    sociaalInformatie.arbeidsPatroon = 1
                    sociaalInformatie.codeCollandAgrarisch = 0
                    sociaalInformatie.nietMeenemenInSepa = 0


                    'Anders wordt er ZWv-premie ingehouden.
                    Emp(70) = "17"

                    'Bijdrageplicht WAO/WIA = nee (0)
                    Emp(58) = Emp(58).Substring(0, 4) & "0" & Emp(58).Substring(Emp(58).Length - 5)

                    chk_ZwVerzekerd.Checked = False

                    MessageBox.Show("Werknemer ingesteld als DGA op tab Sociaal en op tab Fiscaal/Fiscale vragen. Tevens is zvw-bijdrage aan.",
                                    "DGA Holding medewerker",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If

                Emp(87) = "0"

                ' Empties the stored original values for slots 1 to 211, so nothing from a
                ' previously opened employee remains there.
                For j = 1 To 211
                    OriEmp(j) = ""
                Next

            End If

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl - frm_Werknemer - NieuweWerknemerActions"
            ErPres()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The steps run in a fixed order: form to array, then validation, then files. If
    ''' EmployeeChecks fails, nothing is written and the form stays open. The selection screen is
    ''' opened only after the save and the side actions have finished.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        'bewaar de werkNemer in files en verlaat dit scherm.
        'open het scherm Kies werkNemer.

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            EmployeeToArray()

            If EmployeeChecks() = False Then Return

            EmployeeToFile()
            SaveOmschrijvingToFile()

            VPMeldActions()
            instellingen.werkNemerLaatstGeopend = EmpNr
            recordSaved = True

            Dim newForm As frm_KiesWerknemer = New frm_KiesWerknemer
            newForm.Show()

            Me.Close()
        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl-frm_Werknemer-cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

#Region "SetInhoudingenWG"

    ''' <summary>
    ''' Rebuilds the wage-code grid from the 30 Wlk entries. Row 1 of Wlk holds the code and row 2
    ''' the value; the description comes from LK row 2 at the code minus 100, so code 105 reads
    ''' LK(2, 5). Entries whose code is not above zero are skipped.
    ''' </summary>
    Private Sub VulGridLoonCodes()
        Dim locatie3 As String
        Dim row As String()
        Dim j As Integer

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            dgv_LoonCodes.Rows.Clear()

            For j = 1 To 30
                If Val(Wlk(1, j)) > 0 Then
                    locatie3 = LK(2, GeneralFunctions.ConvertToInt32(Val(Wlk(1, j)) - 100))
                    row = New String() {Wlk(1, j), locatie3, Wlk(2, j)}
                    dgv_LoonCodes.Rows.Add(row)
                End If
            Next

            ' Sorting runs after all rows are added. Because the grid is read-only, EditOnEnter
            ' still allows no editing.
            With dgv_LoonCodes
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Sort(dgv_LoonCodes.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MultiSelect = False
                .ReadOnly = True
                .EditMode = DataGridViewEditMode.EditOnEnter

            End With

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl-frm_Werknemer-VulGridLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Labels and enables 30 checkbox pairs from WG. The loop runs locatie = 20 + 30*Positie for
    ''' Positie 1 to 30, which gives 50 to 920: positions 1 to 10 are pension, 11 to 20 insurance
    ''' and 21 to 30 social funds. Each label is at the block's offset 20 and its enable flag at
    ''' offset 21.
    ''' </summary>
    Private Sub SetInhoudingenWG()
        Dim Positie As Integer = 1
        Dim lc_VerpFonds As String
        Dim subkop As String

        Dim locatie3 As String
        Dim locatie4 As String

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 30

            For locatie As Integer = 50 To 920 Step 30
                ' Controls are looked up by name inside their group box. A missing name returns
                ' Nothing, and setting Text on it throws, so the handler stops the remaining
                ' labels.
                If Positie < 11 Then
                    lc_VerpFonds = "chk_PensioenWgDeel" & Positie.ToString
                    subkop = "chk_PensioenWnDeel" & Positie.ToString

                    grb_PensioenWGDeel.Controls(lc_VerpFonds).Text = WG(locatie)
                    grb_PensioenWNDeel.Controls(subkop).Text = WG(locatie)

                    ' Only an explicit "N" disables a pair; any other value, including empty,
                    ' enables it.
                    If WG(locatie + 1) = "N" Then
                        grb_PensioenWGDeel.Controls(lc_VerpFonds).Enabled = False
                        grb_PensioenWNDeel.Controls(subkop).Enabled = False
                    Else
                        grb_PensioenWGDeel.Controls(lc_VerpFonds).Enabled = True
                        grb_PensioenWNDeel.Controls(subkop).Enabled = True
                    End If
                ElseIf Positie < 21 Then
                    locatie3 = "chk_VerzekeringToepassen" & Positie.ToString
                    locatie4 = "chk_VerzekeringWnDeel" & Positie.ToString


                    grb_VerzekeringenToepassen.Controls(locatie3).Text = WG(locatie)
                    grb_VerzekeringWnDeel.Controls(locatie4).Text = WG(locatie)

                    If WG(locatie + 1) = "N" Then
                        grb_VerzekeringenToepassen.Controls(locatie3).Enabled = False
                        grb_VerzekeringWnDeel.Controls(locatie4).Enabled = False
                    Else
                        grb_VerzekeringenToepassen.Controls(locatie3).Enabled = True
                        grb_VerzekeringWnDeel.Controls(locatie4).Enabled = True
                    End If
                Else
                    lc_VerpFonds = "chk_SocialeFondsenWgDeel" & Positie.ToString
                    subkop = "chk_SocialeFondsenWnDeel" & Positie.ToString

                    grb_SocialeFondsenWgDeel.Controls(lc_VerpFonds).Text = WG(locatie)
                    grb_SocialeFondsenWnDeel.Controls(subkop).Text = WG(locatie)

                    If WG(locatie + 1) = "N" Then
                        grb_SocialeFondsenWgDeel.Controls(lc_VerpFonds).Enabled = False
                        grb_SocialeFondsenWnDeel.Controls(subkop).Enabled = False
                    Else
                        grb_SocialeFondsenWgDeel.Controls(lc_VerpFonds).Enabled = True
                        grb_SocialeFondsenWnDeel.Controls(subkop).Enabled = True
                    End If
                End If

                Positie += 1
            Next

        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl-frm_Werknemer-SetInhoudingenWG"
            ErPres()
        End Try
    End Sub

#End Region
#Region "Sector"

    ''' <summary>
    ''' Works out currentSector from the employer data, with the sector ID as the main input.
    ''' Employer codes in WG(25) and the employee's Emp(45) can override it. The function also sets
    ''' SectorGrBlPl and returns False only when an exception was reported.
    ''' </summary>
    Private Function BepaalSector() As Boolean
        Dim Positie As Integer

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 299
            ' Checks WG(Positie + 23) for the ten 30-slot steps from 50 to 320; a value of 376 or
            ' 377 in any of them sets TochAO.
            For Positie = 50 To 320 Step 30
                If Val(WG(Positie + 23)) = 376 Or Val(WG(Positie + 23)) = 377 Then
                    TochAO = True
                End If
            Next

            If TochAO Then
                currentSector = eSector.sectorBouwAfbouw
            Else
                Select Case SectorID
                    Case "056", "057"
                        currentSector = eSector.sectorBouwAfbouw
                    Case "003", "058", "059", "060", "006"
                        currentSector = eSector.sectorBouw

                        ' Within these sector IDs, the first three characters of WG(25) can
                        ' override the result; the later check wins, so a matching code there ends
                        ' in sectorOverig. A WG(25) shorter than three characters throws and makes
                        ' the function return False.
                        If WG(25).Substring(0, 3) = "433" Then
                            '+ uitzondering op Bouw Bouw-blad voor afwijkend loon
                            currentSector = eSector.sectorSchoonmaak
                        End If

                        '+Uitzondering op Bouw-blad voor afwijkend loon (verlof/Beperkte werkgeverheffing)
                        If WG(25).Substring(0, 3) = "822" Or
                           WG(25).Substring(0, 3) = "824" Or
                           WG(25).Substring(0, 3) = "826" Or
                           WG(25).Substring(0, 3) = "827" Then

                            currentSector = eSector.sectorOverig
                        End If
                    Case "018"
                        currentSector = eSector.sectorSchoonmaak
                    Case "001"
                        currentSector = eSector.sectorAgrarisch
                    Case "017"
                        currentSector = eSector.sectorDetailHandel
                    Case "052"
                        currentSector = eSector.sectorUitzend
                    Case Else
                        ' Padding to four characters keeps a short or empty Emp(45) from throwing,
                        ' so such values fall through to sectorOverig.
                        If Emp(45).PadRight(4).Substring(0, 4) = "10 -" Or
                           Emp(45).PadRight(4).Substring(0, 4) = "51 -" Then
                            currentSector = eSector.sectorBouw
                        ElseIf Emp(45).PadRight(4).Substring(0, 2) = "43" Then
                            currentSector = eSector.sectorArchitect
                        Else
                            currentSector = eSector.sectorOverig
                        End If
                End Select
            End If

            SectorID = SectorID

            ' Strings.Left tolerates a short WG(25), so this flag is always set without throwing.
            If Strings.Left(WG(25), 4) = "1547" Then
                SectorGrBlPl = True
            Else
                SectorGrBlPl = False
            End If
            Return True
        Catch ex As System.Exception
            GeneralFunctions.ErModule = "Empl-frm_Werknemer-BepaalSector"
            ErPres()
            Return False
        End Try
    End Function
#End Region

End Class
