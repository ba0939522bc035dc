Imports LogiSal
Imports LogiSal.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region " Controles "

    ''' <summary>
    ''' Runs every save-time check in a fixed order and returns True only when all of them pass; the
    ''' first blocking failure shows a message, usually selects the tab and control to correct, and
    ''' returns False. Some answers instead write a default value into the control and Emp, then let
    ''' the checks continue, so a call can change the record as well as judge it.
    ''' </summary>
    Private Function EmployeeChecks() As Boolean

        Dim myResult As DialogResult
        ' Reused as the "found" flag by two separate searches: the wage-code scan and the Zvw
        ' scan, which resets it to False before it starts.
        Dim OkArray = False
        ' Set to True whenever the user cancels a date warning and a default value is written
        ' instead; from then on the advisory warnings about annual wage, sector premiums and Zvw
        ' are skipped.
        Dim Controle_DatumInDienstOk = False
        Dim inkomensCode As String
        Dim feedBackTekst As String
        Dim leeftijd As Integer
        Dim testText As String
        ' Both start at 0, Integer's default: iRegel counts rows of the Wg table and iInh is the
        ' Wg index of each row, stepping by 30.
        Dim iRegel, iInh As Integer
        ' Counts the sector-premium rows that are switched on in Wg and also ticked on this
        ' employee; more than one triggers the warning further down.
        Dim pos As Integer

        Try
            ' Fase is shared and is updated before each stage, so if an exception reaches the
            ' Catch, it still holds the last stage reached.
            ErBnaam = ""
            Fase = 0
            RoosterCheck()
            ' RoosterCheck always runs first; when WerknemerGeneral.AllesNaarVPmeld is set
            ' afterwards, no other check runs and the save is refused.
            If WerknemerGeneral.AllesNaarVPmeld Then Return False

            ' Only the two construction sectors require the occupation code; the message leads to
            ' the Sociaal tab because that is where the field sits.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then
                If lgs_BouwBeroepsCode.IsEmpty Then
                    MessageBox.Show("Veld 'Bouw beroepcode' is verplicht", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    lgs_BouwBeroepsCode.Focus()
                    Return False
                End If
            End If

            Fase = 4
            If lgs_GeboorteDatum.IsEmpty Then
                myResult = MessageBox.Show("Geboortedatum moet gevuld zijn.", "Datumcontrole", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                ' Cancel does not abort: it fills 01-01-1970, copies the file-format date into
                ' Emp(10) and refreshes the age, so later checks see a valid birth date. OK sends
                ' the user back to the empty field.
                If myResult = DialogResult.Cancel Then
                    lgs_GeboorteDatum.AddValue("01-01-1970")
                    Emp(10) = lgs_GeboorteDatum.DatumAsForFile
                    ZieLeeftijd()
                    Controle_DatumInDienstOk = True
                Else
                    tbc_WerkNemer.SelectedTab = tpg_Algemeen
                    lgs_GeboorteDatum.Select()
                    Return False
                End If
            End If

            ' The age is computed against today, not against the booking year. Under 13 only
            ' warns; the save still goes ahead.
            If BerekenLeefTijd(lgs_GeboorteDatum.DatumAsFormatted, Date.Today, leeftijd) Then
                If leeftijd < 13 Then
                    MessageBox.Show("Waarschuwing, deze werknemer mag officieel nog niet werken.",
                                    applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            Fase = 6
            If lgs_DatumInDienst.IsEmpty Then
                MessageBox.Show("Veld 'Datum in dienst' is verplicht.", "Datumcontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_DatumInDienst.Select()
                Return False
            End If

            ' Index 1 of lst_Ontslag is the "yes" choice in the message, so a dismissed employee
            ' must have a leaving date.
            If lst_Ontslag.SelectedIndex = 1 And lgs_DatumUitDienst.IsEmpty Then
                MessageBox.Show("Als 'ontslagen/uit dienst' op ja staat mag het veld 'Datum uit dienst' niet leeg zijn",
                                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumUitDienst.Select()
                Return False
            End If

            Fase = 7
            If Not lgs_DatumUitDienst.IsEmpty Then
                ' A True result from ControleOpDatum is what triggers the message, so True means
                ' the leaving date breaks the "on or after the hire date" rule.
                If lgs_DatumUitDienst.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, LogiSalDateBox.CheckOpties.OnOfNa) Then
                    myResult = MessageBox.Show("Datum uit dienst moet zijn op of na datum in dienst.", "Datum uit dienst", MessageBoxButtons.OKCancel)
                    ' Cancel silently makes the leaving date equal to the hire date and marks that
                    ' a default was applied; OK returns the user to the field.
                    If myResult = DialogResult.Cancel Then
                        Controle_DatumInDienstOk = True
                        lgs_DatumUitDienst.Text = lgs_DatumInDienst.Text
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Algemeen
                        lgs_DatumUitDienst.Select()
                        Return False
                    End If
                End If
            End If

            Fase = 8
            If Not lgs_DatumEindContract.IsEmpty Then
                ' Same rule and the same Cancel fallback as the leaving date: the contract end
                ' date is copied from the hire date.
                If lgs_DatumEindContract.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, LogiSalDateBox.CheckOpties.OnOfNa) Then
                    myResult = MessageBox.Show("Datum eind contract moet zijn op of na datum in dienst.", "Datum eind contract", MessageBoxButtons.OKCancel)
                    If myResult = DialogResult.Cancel Then
                        Controle_DatumInDienstOk = True
                        lgs_DatumEindContract.Text = lgs_DatumInDienst.Text
                    Else
                        tbc_WerkNemer.SelectedTab = tpg_Algemeen
                        lgs_DatumEindContract.Select()
                        Return False
                    End If
                End If
            End If

            Fase = 10
            ' The wage-tax checks receive the default-applied flag and can block the save on their
            ' own.
            If Not LoonHeffingChecks(Controle_DatumInDienstOk) Then Return False

            Fase = 14
            ' Integer.Parse throws on a non-numeric booking year, which ends in the Catch and
            ' refuses the save. The second test compares against the hire year, so the birth year
            ' must lie strictly before the year of entry.
            If lgs_GeboorteDatum.ControleOpJaar(Integer.Parse(instellingen.boekJaar), LogiSalDateBox.CheckOpties.OnOfVoor) Then
                MessageBox.Show("Geboortejaar is groter dan dit jaar.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_GeboorteDatum.Select()
                Return False
            ElseIf lgs_GeboorteDatum.ControleOpJaar(lgs_DatumInDienst.DatumAsJaar, LogiSalDateBox.CheckOpties.Voor) Then
                MessageBox.Show("Geboortejaar is gelijk aan of groter dan jaar in dienst.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Algemeen
                lgs_GeboorteDatum.Select()
                Return False
            End If

            Fase = 18
            If cbo_InkomensCode.SelectedIndex >= 0 Then
                ' The code is the first two characters of the selected item, so an item starting
                ' "21" gives "21"; an item shorter than two characters throws into the Catch.
                inkomensCode = cbo_InkomensCode.SelectedItem.ToString.Substring(0, 2)
                If inkomensCode = "17" Or inkomensCode = "21" Or inkomensCode = "22" Or
                    inkomensCode = "23" Or inkomensCode = "24" Or inkomensCode = "34" Or
                    inkomensCode = "36" Or inkomensCode = "37" Or
                    inkomensCode = "42" Or inkomensCode = "43" Or inkomensCode = "45" Or
                    inkomensCode = "52" Then
                    ' Only when ControleerWnVerzekeringen returns False for one of the listed
                    ' codes. Yes stops the save so the user can adjust it; No keeps the
                    ' combination and the save continues.
                    If Not ControleerWnVerzekeringen() Then
                        feedBackTekst = String.Concat("Er is voor geen enkele werknemersverzekering sprake van verzekeringsplicht indien Code soort inkomstenverhouding gelijk is aan 17, 21 t/m 24 , 34, 36, 37, 42, 43, 45 of 52.",
                                                      Environment.NewLine, "Zolang u deze instellingen behoudt, kunt u geen loonaangifte maken voor deze werknemer. Wilt u dit nu aanpassen?")
                        myResult = MessageBox.Show(feedBackTekst, "Combinatie niet mogelijk.", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        If myResult = DialogResult.Yes Then
                            Return False
                        End If
                    End If
                End If
            End If

            Fase = 36
            ' Indices 1 to 3 of cbo_InvloedVerzekeringsPlicht are the choices the message calls
            ' DGA or family of DGA.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 2 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                If cbo_InkomensCode.SelectedIndex >= 0 Then
                    If cbo_InkomensCode.Text.Substring(0, 2) <> "17" Then
                        ' Val reads the leading number, so codes 54 and higher never get this
                        ' prompt; for example "45" asks, "62" does not.
                        If Val(cbo_InkomensCode.Text.Substring(0, 2)) < 54 Then
                            feedBackTekst = "U heeft DGA of Familie van DGA (op tab sociaal op aan staan" &
                                            Environment.NewLine & "terwijl de inkomenscode niet op 17 staat." &
                                            Environment.NewLine & "Een DGA-behandeling is uitsluitend afhankelijk van de inkomenscode!" &
                                            Environment.NewLine & "Wilt u de inkomenscode op 17 hebben?"
                            myResult = MessageBox.Show(feedBackTekst, "DGA", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                            ' Yes rewrites the income code in Emp(70) to "17" and re-selects the
                            ' matching item through SetInkomensCode. No keeps the current code,
                            ' and Cancel stops the save.
                            If myResult = DialogResult.Yes Then
                                Emp(70) = "17"
                                cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                            ElseIf myResult = DialogResult.Cancel Then
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

            If Controle_DatumInDienstOk Then
                ' When a default was forced and there is no surname in Emp(1), the record is named
                ' "Afgebroken" and added to the index, so it can still be found.
                If Emp(1).Trim = "" Then
                    txt_AchterNaam.Text = "Afgebroken"
                    NieuweEmployeeInIndex()
                End If
            End If

            Fase = 38
            ' Val turns empty or non-numeric entries into 0, so this block runs when Emp(72),
            ' Emp(76) and Emp(75) hold no numeric amount.
            If Val(Emp(72)) = 0 And Val(Emp(76)) = 0 And Val(Emp(75)) = 0 Then
                If Not Controle_DatumInDienstOk Then
                    ' Each wage code in Wlk is turned into an LK row by subtracting 100, so code
                    ' 100 reads LK(4, 0) and code 123 reads LK(4, 23). A "J" at character 10 or 11
                    ' of that row ends the search. An LK string too short for the position read
                    ' throws into the Catch.
                    For intCounter = 1 To WlkLaatste
                        If LK(4, ConvertToInt32(Val(Wlk(1, intCounter)) - 100)).Substring(10, 1) = "J" Or LK(4, ConvertToInt32(Val(Wlk(1, intCounter)) - 100)).Substring(11, 1) = "J" Then
                            OkArray = True
                            Exit For
                        End If
                    Next

                    ' Only when no code has a "J" at 10 or 11 are characters 12 and 13 searched.
                    ' An employee with no wage codes at all (WlkLaatste = 0) is also treated as
                    ' found, so the warning then depends only on the Emp amounts.
                    If Not OkArray Then
                        Fase = 381
                        For intCounter = 1 To WlkLaatste
                            If LK(4, ConvertToInt32(Val(Wlk(1, intCounter)) - 100)).Substring(12, 1) = "J" Or LK(4, ConvertToInt32(Val(Wlk(1, intCounter)) - 100)).Substring(13, 1) = "J" Then
                                OkArray = True
                                Exit For
                            End If
                        Next

                        Fase = 382
                        If WlkLaatste = 0 Then OkArray = True
                        If Val(Emp(108)) = 0 Then
                            If OkArray Then
                                ' Emp(78) and Emp(79) are added to the three amounts already
                                ' tested, and Emp(108) must be zero too. The prompt therefore
                                ' appears only when all six fields are numerically zero.
                                If Val(Emp(72)) = 0 And Val(Emp(76)) = 0 And Val(Emp(75)) = 0 And Val(Emp(78)) = 0 And Val(Emp(79)) = 0 Then
                                    feedBackTekst = "Er is geen LOON LH VORIG JAAR ingevuld (of %) en er zijn geen looncodes met BRUTO loon aangemaakt." &
                                                    Environment.NewLine & "Dit betekent LogiSal bij BEREKEN niet automatisch het percentage Byzondere beloningen kan bepalen" &
                                                    Environment.NewLine & " U wordt geadviseerd een geschat jaarloon in te vullen. Anders krijgt u BEREKEN steeds de vraag wat het % moet zijn." &
                                                    Environment.NewLine & "Wilt u dat nu doen?"
                                    myResult = MessageBox.Show(feedBackTekst, LI, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                                    ' Yes opens Fiscaal, then its Algemeen sub-tab, and focuses
                                    ' last year's wage field. No lets the save continue without
                                    ' that figure.
                                    If myResult = DialogResult.Yes Then
                                        tbc_WerkNemer.SelectedTab = tpg_Fiscaal
                                        tbc_Fiscaal.SelectedTab = Tpg_FiscaalAlgemeen
                                        lgs_LoonLHVorigJaar.Select()
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            Fase = 383
            ' Scans 30 rows of Wg at indices 50, 80, ... 920; iRegel runs from 0 to 29 alongside.
            ' A row counts when the text at iInh + 2 contains "WNSWA*" and the flag at iInh + 1 is
            ' "J".
            iInh = 50
            Do
                If Wg(iInh + 2).IndexOf("WNSWA*") >= 0 And Wg(iInh + 1) = "J" Then
                    ' Only rows 10 to 18 have a checkbox, numbered one higher (row 10 is
                    ' chk_VerzekeringToepassen11). Matching rows outside that range add nothing to
                    ' pos.
                    Select Case iRegel
                        Case 10
                            If chk_VerzekeringToepassen11.Checked Then pos += 1
                        Case 11
                            If chk_VerzekeringToepassen12.Checked Then pos += 1
                        Case 12
                            If chk_VerzekeringToepassen13.Checked Then pos += 1
                        Case 13
                            If chk_VerzekeringToepassen14.Checked Then pos += 1
                        Case 14
                            If chk_VerzekeringToepassen15.Checked Then pos += 1
                        Case 15
                            If chk_VerzekeringToepassen16.Checked Then pos += 1
                        Case 16
                            If chk_VerzekeringToepassen17.Checked Then pos += 1
                        Case 17
                            If chk_VerzekeringToepassen18.Checked Then pos += 1
                        Case 18
                            If chk_VerzekeringToepassen19.Checked Then pos += 1
                    End Select
                End If
                iRegel += 1
                iInh += 30

            Loop While iInh <= 920
            ' Two or more active sector premiums only warn, and only when no default date was
            ' forced; Yes opens the employee-insurance sub-tab and stops the save.
            If pos > 1 And Not Controle_DatumInDienstOk Then
                feedBackTekst = "Er staan 2 sectorpremies aan bij deze werkGever EN werkNemer." &
                    Environment.NewLine & "Zoals het nu is mag u geen lonen berekenen ivm de loonaangifte." &
                    Environment.NewLine & " Ga naar de tab instelling en bepaal daar welke sectorpremie uit moet." &
                    Environment.NewLine & "Wilt u dat nu aanpassen?"
                myResult = MessageBox.Show(feedBackTekst, "LogiSal Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If myResult = DialogResult.Yes Then
                    tbc_WerkNemer.SelectedTab = tpg_Instelling
                    tbc_Instelling.SelectedTab = tpg_WerknemersVerzekeringen
                    Return False
                End If
            End If

            Fase = 383
            ' iRegel and OkArray must be reset here because the sector loop left iRegel at 30, and
            ' the earlier wage-code search may have set OkArray.
            iRegel = 0
            OkArray = False
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 2 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                iInh = 50
                Do
                    ' Same 30-row Wg walk, but the employee side is Emp(94): one character per
                    ' row, where "1" means on. The loop stops at the first row that has Zvw on for
                    ' both the employer and the employee. If Emp(94) is shorter than the row index
                    ' reached, Substring throws into the Catch.
                    If Wg(iInh + 2).IndexOf("ZVW") >= 0 And Wg(iInh + 1) = "J" And Emp(94).Substring(iRegel, 1) = "1" Then
                        OkArray = True
                        Exit Do
                    End If
                    iRegel += 1
                    iInh += 30
                Loop While iInh <= 920
                ' Missing Zvw only warns. Yes opens the insurance sub-tab, focuses
                ' lgs_VastJaarLoon and stops the save; No continues.
                If Not OkArray And Not Controle_DatumInDienstOk Then
                    feedBackTekst = "Er staat GEEN zvw aan." &
                        Environment.NewLine & "In de meeste gevallen is dit niet goed." &
                        Environment.NewLine & " Ga naar de tab instelling en controleer of er een Zvw aan staat" &
                        Environment.NewLine & "U kunt bij Werkgever tab inhoudingen Zvw hoog of laag aan/uit zetten" &
                        Environment.NewLine & "Wilt u dat nu aanpassen?"
                    myResult = MessageBox.Show(feedBackTekst, "LogiSal Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If myResult = DialogResult.Yes Then
                        tbc_WerkNemer.SelectedTab = tpg_Instelling
                        tbc_Instelling.SelectedTab = tpg_WerknemersVerzekeringen
                        lgs_VastJaarLoon.Select()
                        Return False
                    End If
                End If
            End If

            ' An empty BSN either sends the user back (Yes) or is replaced by nine zeros (No),
            ' whose formatted form is stored in Emp(9) so the record is never saved without a
            ' value.
            If lgs_BsnNummer.IsEmpty Then
                testText = "BSN: Allemaal nullen mag hier wel maar niet in loonaangifte." & Environment.NewLine & "Wilt u het BSN nu aanpassen?"
                myResult = MessageBox.Show(testText, "BSN", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If myResult = DialogResult.Yes Then
                    tbc_WerkNemer.SelectedTab = tpg_Algemeen
                    lgs_BsnNummer.Select()
                    Return False
                Else
                    lgs_BsnNummer.AddValue("000000000")
                    Emp(9) = lgs_BsnNummer.BsnNummerAsFormatted
                End If
            End If

            ' Controle looncode 100 en schaalsalaris
            If Val(Wlk(1, 1)) = 100 And lgs_SchaalSalarisVoltijd.GetalAsInteger > 0 Then
                ' Wlk(1, 1) is the first wage code; this prompt appears only when that code is 100
                ' and a full-time scale salary above zero is filled in. Yes opens the Loon ed tab.
                testText = "U gebruikt looncode 100 EN u heeft een schaalsalaris op de tab loon ed ingevuld. Bij Bereken " &
                            "zal logiSal het schaalsalaris (naar rato) op looncode 100 invullen en daarmee looncode 100 overschrijden." &
                            Environment.NewLine & "Wilt u dit aanpassen?"
                myResult = MessageBox.Show(testText, "Schaalsalaris en looncode", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If myResult = DialogResult.Yes Then
                    tbc_WerkNemer.SelectedTab = tpg_LoonED
                    Return False
                End If
            End If

            Fase = 44
            ' A description of two or more characters with a blank value only gets a notice; the
            ' save is not blocked.
            If txt_BGOmschrijving.Text.Length > 1 Then
                If txt_BGWaarde.Text.Trim = "" Then
                    MessageBox.Show("U heeft veld WAARDE op tab Extra niet ingevuld. De omschrijving wordt dan ook niet opgenomen.", "LogiSal", MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If
            End If

            ' The IBAN/BIC check and, further down, the company-car and trainee checks can each
            ' refuse the save on their own, in this order.
            If Not IbanBicCheck() Then Return False

            Fase = 123
            ' An empty gender box is given the first entry rather than being refused.
            If cbo_MV.Text = "" Then
                cbo_MV.SelectedIndex = 0
            End If

            If Not CheckAutoZaakNegatief() Then Return False

            If Not CheckStagiair() Then Return False

            ' Emp(70) is the stored income code, which can have just been changed to "17" above.
            ' Codes 11, 13 and 15 need a real employment type, so an index of 0 counts as empty,
            ' just like -1.
            If Emp(70) = "11" Or Emp(70) = "13" Or Emp(70) = "15" Then
                ' Bij 11 13 en 15 aard arbeidsverhouding invullen FO+ foutmeldingen
                If cbo_DienstVerband.SelectedIndex <= 0 Then
                    MessageBox.Show("Aard arbeidsverhouding is verplicht.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_DienstVerband.Select()
                    Return False
                End If
            ElseIf Emp(70) = "23" Or Emp(70) = "24" Or Emp(70) = "31" Or Emp(70) = "32" Or Emp(70) = "33" Or Emp(70) = "34" Or Emp(70) = "35" Or Emp(70) = "36" Then
                ' For income codes 23, 24 and 31 to 36, any employment type other than the first
                ' entry is refused.
                If cbo_DienstVerband.SelectedIndex >= 1 Then
                    testText = "U kunt geen aard arbeidsverhouding opgeven als de inkomenscode " & Emp(70) & " is."
                    MessageBox.Show(testText, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            ElseIf Emp(70) = "18" Then
                ' Code 18 needs the exact item text "18=Publiekrechtelijke aanstelling"; both no
                ' selection and any other item give the same message and stop the save.
                If cbo_DienstVerband.SelectedIndex < 0 Then
                    testText = "U heeft inkomenscode " & Emp(70) & " opgegeven. Aard inkomenscode moet dan ook op 18 staan"
                    MessageBox.Show(testText, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_DienstVerband.Select()
                    Return False
                Else
                    If cbo_DienstVerband.SelectedItem.ToString <> "18=Publiekrechtelijke aanstelling" Then
                        testText = "U heeft inkomenscode " & Emp(70) & " opgegeven. Aard inkomenscode moet dan ook op 18 staan"
                        MessageBox.Show(testText, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        tbc_WerkNemer.SelectedTab = tpg_Sociaal
                        cbo_DienstVerband.Select()
                        Return False
                    End If
                End If
            End If

            If Emp(40) = "6" Then
                ' When Emp(40) is "6", the phase field must hold an entry after the first one;
                ' index 0 and no selection are both refused.
                If cbo_UitzendFaseFZ.SelectedIndex <= 0 Then
                    MessageBox.Show("Veld 'Code fase-indeling F&&Z' is mag niet leeg zijn of op nvt staan.")
                    tbc_WerkNemer.SelectedTab = tpg_Sociaal
                    cbo_UitzendFaseFZ.Select()
                    Return False
                End If
            End If
            ' Runs only after every blocking check has passed; its result is not used, so True is
            ' always returned from here.
            ValideerLkvOuderen()
            Return True
        Catch ex As Exception
            ' Any exception from the checks above is reported through ErModule and ErPres, and the
            ' save is refused.
            ErModule = "frm_Werknemer - EmployeeChecks"
            ErPres()
            Return False
        End Try
    End Function

#End Region

End Class
