Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Edits the table of wage codes 100 to 199 in memory and writes it back only after the user agrees
''' to save. Each code lives in slot code minus 100 of the parallel arrays LK1 to LK8, and every
''' handler finds its slot through currentLoonCode. Load reads the employer, converts the data
''' files, reads codes and ledger accounts and then fills the lists. Clicking a code copies its slot
''' into the controls, while the list and box handlers write edits straight back into the arrays.
''' The shared flag throughCode is set while the code itself changes controls, so only user edits
''' set gegevensGewijzigd, which FormClosing checks before it asks to save.
''' </summary>
Public Class frm_LoonCode

    ''' <summary>
    ''' Digits typed in lst_LoonCodes since it last got focus; KeyPress appends to it and GotFocus
    ''' is the only place that empties it.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' False when the last key in lst_LoonCodes was a navigation key, so KeyUp then skips the
    ''' typed-code search and only reloads the selection.
    ''' </summary>
    Dim useSearch As Boolean = False

#Region "Beheerroutines"


    Private Sub frm_LoonCode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            Fase = 0
            ErBnaam = ""

            ' Cancel from the save question sets e.Cancel, so the form stays open and the chooser
            ' form is not shown again.
            If gegevensGewijzigd Then
                If Not GegevensOpslaan() Then e.Cancel = True : Exit Sub
            End If
            ' cmd_Einde_Click sets quitingApplication before it quits, so the chooser form is only
            ' made visible again on a normal close.
            If Not quitingApplication Then Application.OpenForms.Item("frm_KiesWerkgever").Visible = True
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_FormClosing" : ErPres()
        End Try

    End Sub

    Private Sub frm_LoonCode_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try
            Fase = 0 : ErBnaam = ""
            ' KeyPreview is on, so the form sees Enter before the focused control; turning Enter
            ' into Tab moves the user to the next field.
            If e.KeyCode = Keys.Enter Then : SendKeys.Send("{TAB}") : Exit Sub : End If

            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.help.example/html/helpdesk/Loonkodes_Alg.htm")
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_KeyDown" : ErPres()
        End Try

    End Sub

    Private Sub frm_LoonCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""

            ' Kept True for the whole load, so filling and selecting the lists does not mark the
            ' data as changed.
            throughCode = True

            SetToolTips()
            lbl_FormTitle.Text = "De looncodes zijn het hart van LogiSal. Een looncode kunt u op vele manieren instellen en daarmee bepalen of deze bijvoorbeeld" + Environment.NewLine +
                                 "behoort tot het loon voor de loonheffing en/of het svwloon. " + Environment.NewLine +
                                 "Om het instellen te vergemakkelijken hebben wij een aantal 'soorten' ontwikkeld. Deze vindt u in de middelste kolom." + Environment.NewLine +
                                 "Als u een nieuwe looncode maakt kies dan eerst een soort en klik dan (indien gewenst) rechts op GEAVANCEERD." + Environment.NewLine +
                                 "Op de salarisspecificatie wordt voor looncode 180 een blanco regel geprint."

            ' masterMuteer picks the title without an employer name and passes True to each read
            ' routine; otherwise the employer's name is shown and False is passed.
            If masterMuteer Then
                Me.Text = "Muteren Looncodes."
                LeesWerkgever(True)
            Else
                Me.Text = "Muteren Looncodes van " + wgNaam + "."
                LeesWerkgever(False)
            End If

            ' Runs before LeesLoonCodes, because it may rewrite the code files from commas to
            ' semicolons before they are read.
            ConversieLoonCodeBestand()

            Fase = 10
            If masterMuteer Then
                LeesLoonCodes(True)
            Else
                LeesLoonCodes(False)
            End If

            ' Runs after the codes are read and before the lists are filled, so the repaired
            ' values are the ones shown.
            Correcties()

            Fase = 14
            If masterMuteer Then
                LeesGrootBoek(True)
            Else
                LeesGrootBoek(False)
            End If

            Fase = 799
            LeesGrondslagen()
            FillListBoxen()
            ' Computed for the first code, which FillListBoxen has just selected.
            loonCodeAdvanced = CheckIfLoonCodeAdvanced()

            throughCode = False
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-frm_LoonCode_Load" : ErPres()
        End Try

    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click

        Try
            Fase = 0
            ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Terug_Click" : ErPres()
        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBnaam = ""

            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Einde_Click" : ErPres()
        End Try

    End Sub

#End Region

    Private Sub Correcties()

        Try
            Fase = 0
            ErBnaam = ""

            ' Oude takes character 30 of slot 2 before the changes below are made.
            Oude = Mid(LK4(2), 30, 1)
            ' Slot 2 is code 102 and slot 12 is code 112; character 30 is set to "1" only when
            ' their type in LK3 is 2 or 4 respectively.
            If Val(LK3(2)) = 2 Then Mid(LK4(2), 30, 1) = "1"
            If Val(LK3(12)) = 4 Then Mid(LK4(12), 30, 1) = "1"

            ' looncode 94 was per abuis op 93 gezet --------------------
            If Val(LK1(94)) = 93 Then
                ' With 93 here, slot 94 would be listed as 193, so code 193 would appear twice and
                ' clicking this row would edit slot 93.
                LK1(94) = " 94"
                MessageBox.Show("Looncode 94 is automatisch gerepareerd (stond 93).", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-Correcties" : ErPres()
        End Try

    End Sub

    Private Sub FillListBoxen()

        Try
            Fase = 0
            ErBnaam = ""

            Dim i As Integer

            'Opvullen LoonCodes
            i = 0
            Do
                ' Each row is the code, a space, then the name. For example LK1(5) = " 5" and
                ' LK2(5) = "Salaris" give "105 Salaris". Later code reads the first three
                ' characters of a row to get the code back.
                lst_LoonCodes.Items.Add(CStr(Val(LK1(i)) + 100) + " " + LK2(i))
                i = i + 1
            Loop While i <= 99
            ' A code must be selected before the ledger and type lists below, because their
            ' positions are taken from this code's slot.
            lst_LoonCodes.SelectedIndex = 0
            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))

            'Opvullen LijstBox GrootBoek
            lst_Debet.Items.Add(" 0 = Niets gekozen")
            ' Index 0 is the "nothing chosen" entry and accounts 1 to 99 follow it, so a list
            ' index equals the account number and LK5 = "50" selects account 50.
            lst_Credit.Items.Add(" 0 = Niets gekozen")
            i = 1
            Do
                lst_Debet.Items.Add(CStr(i) & " = " & grootBoek(i))
                lst_Credit.Items.Add(CStr(i) & " = " & grootBoek(i))
                i = i + 1
            Loop While i <= 99
            ' Setting SelectedIndex fires the SelectedIndexChanged handlers, which write the index
            ' back into LK5 and LK6; throughCode keeps them from flagging a change.
            lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            'Opvullen soorten van LoonCodes
            lst_Soort.Items.Add("00 Geen standaard soort")
            ' The types are added in the order of their two-digit prefix, so index n is type n.
            ' lst_Soort_Click reads the prefix back as the new LK3 value.
            lst_Soort.Items.Add("01 Bruto loon per periode")
            lst_Soort.Items.Add("02 Bruto loon per uur")
            lst_Soort.Items.Add("03 Netto loon per periode")
            lst_Soort.Items.Add("04 Netto loon per uur")
            lst_Soort.Items.Add("05 Overuren bruto")
            lst_Soort.Items.Add("06 Overuren netto")
            lst_Soort.Items.Add("07 Vroegere arbeid")
            lst_Soort.Items.Add("08 Bijzondere beloning")
            lst_Soort.Items.Add("09 Vakantiegeld")
            lst_Soort.Items.Add("10 Bovenmatige Zvw verg")
            lst_Soort.Items.Add("11 Levenslooppremie")
            lst_Soort.Items.Add("12 Onkostenvergoeding")
            lst_Soort.Items.Add("13 Reiskosten huis-werk")
            lst_Soort.Items.Add("14 Loon in natura")
            lst_Soort.Items.Add("15 Handmatige Pensioen/Vut/Rest")
            lst_Soort.Items.Add("16 WGdeel handm. Pens/Vut/Rest")
            lst_Soort.Items.Add("17 Netto (kosten)vergoeding")
            lst_Soort.Items.Add("18 Netto inhouding")
            lst_Soort.Items.Add("19 Levensloop uitkering")
            lst_Soort.Items.Add("20 Kilometervergoeding")
            lst_Soort.Items.Add("21 Aantallen")

            'Display the chosen LoonCode:
            lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
            ' Same value as before, read again from the selected row.
            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))
            txt_Naam.Text = LK2(currentLoonCode - 100)
            ' LK8 holds the default amount as text, empty when it is zero; it is trimmed before it
            ' is loaded.
            lgs_LoonCodeBedrag.AddValue(LK8(currentLoonCode - 100).Trim)
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-FillListBoxen" : ErPres()
        End Try

    End Sub

#Region "Looncodes"

    Private Sub cmd_Verwijderen_Click(sender As Object, e As EventArgs) Handles cmd_Verwijderen.Click

        Try
            Fase = 0
            ErBnaam = ""

            Dim tekst As String = "Looncodes zijn het hart van het systeem. O.a. de journaalposten worden opgebouwd aan de hand van de looncodes." + Environment.NewLine +
                                    "Als u deze looncode verwijdert EN er zijn reeds slips geboekt met deze looncode dan zullen de journaalposten niet meer correct zijn." + Environment.NewLine +
                                    "Het verwijderen van looncodes geschiedt voor uw risico." + Environment.NewLine +
                                    "Wij adviseren u slechts bij het begin van een nieuw boekjaar looncodes te verwijderen." + Environment.NewLine +
                                    "Weet u zeker dat u deze looncode wilt verwijderen?"

            ' On Yes the slot is reset to type 0 with no ledger accounts and no default amount. LK1
            ' is left unchanged, and the list row keeps only its code number.
            If MessageBox.Show(tekst, "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                'De looncode is geselecteerd én moet worden verwijderd:
                LK2(currentLoonCode - 100) = "" 'looncodenaam
                LK3(currentLoonCode - 100) = "00" 'looncodesoort
                ' Srt(0) is the detail string for type 0, so CheckIfLoonCodeAdvanced sees this
                ' slot as standard afterwards.
                LK4(currentLoonCode - 100) = Srt(0) 'gedetailleerde looncodesoort
                LK5(currentLoonCode - 100) = "0" 'debet grootboek
                LK6(currentLoonCode - 100) = "0" 'credit grootboek
                LK7(currentLoonCode - 100) = "0" 'overuren factor
                LK8(currentLoonCode - 100) = "" 'standaard bedrag
                lbl_Naam.Text = "Naam"
                txt_Naam.Text = ""
                lst_LoonCodes.Items(lst_LoonCodes.SelectedIndex) = CStr(currentLoonCode) + " "
                ' These assignments fire SelectedIndexChanged but not Click, so lst_Soort_Click's
                ' per-type defaults are not applied. The debit and credit handlers write "0" again
                ' and flag a change.
                lst_Credit.SelectedIndex = 0
                lst_Debet.SelectedIndex = 0
                lst_Soort.SelectedIndex = 0
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Verwijderen_Click" : ErPres()
        End Try

    End Sub

    Private Function CheckIfLoonCodeAdvanced() As Boolean

        Try
            Fase = 0
            ErBnaam = ""

            ' A code counts as advanced when its detail string LK4 differs from the template Srt
            ' returns for its type in LK3. For example LK3 = "01" with LK4 equal to Srt(1) gives
            ' False.
            If LK4(currentLoonCode - 100) = Srt(ConvertToInt32(LK3(currentLoonCode - 100))) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-CheckIfLoonCodeAdvanced" : ErPres()
            Return False
        End Try

    End Function

    Private Sub lst_Soort_Click(sender As Object, e As EventArgs) Handles lst_Soort.Click

        Dim UW As New InputBox, weet As String = ""
        Dim SoortInd As Integer, SoortLK As Integer

        Try
            Fase = 0
            ErBnaam = ""

            ' Code 100 needs an extra confirmation; answering No puts the old type back in the
            ' list and stops.
            If currentLoonCode = 100 Then
                'Bij looncode = 100 altijd de defaultwaarde gebruiken
                If MessageBox.Show("Weet u zeker dat u de soortinstelling van deze looncode" + Environment.NewLine + currentLoonCode.ToString + " " + LK2(currentLoonCode - 100).Trim + " wilt veranderen?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                    lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
                    Exit Sub
                End If
            End If

            ' Picking the type the code already has changes nothing, unless the code is advanced
            ' and the user chooses to go back to the standard template.
            If lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100)) Then
                If loonCodeAdvanced Then
                    If MessageBox.Show("Wilt u terug naar de standaard instelling?", LogiSal.GeneralFunctions.applicationTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
                        gegevensGewijzigd = True
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                gegevensGewijzigd = True
            End If

            'Reset in the program ook de Overurenfactor voor toeslagloon of voor insolventieheffing
            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                If Val(LK7(currentLoonCode - 100)) = 0 Then
                    LK7(currentLoonCode - 100) = "1.0000"
                    lgs_OverUren.AddValue(1)
                End If
            End If

            'De gebruiker heeft de LoonCodeSoort gewijzigd. LK3(currentLoonCode - 100) bevat de nieuwe soort
            Dim oudLK3 As String = LK3(currentLoonCode - 100), oudLK4 As String = LK4(currentLoonCode - 100)
            LK3(currentLoonCode - 100) = lst_Soort.SelectedItem.ToString.Substring(0, 2)
            SoortLK = ConvertToInt32(LK3(currentLoonCode - 100))
            LK4(currentLoonCode - 100) = Srt(SoortLK)

            ' Type 15 asks for a sub-choice until a number from 1 to 3 is entered; any other input
            ' repeats the question. Cancel puts the old LK3 and LK4 and the old type in the list back
            ' and leaves the sub.
            If SoortLK = 15 Then
                'Als de betreffende looncode gaat functioneren als een handmatige pensioenpremie (veranderen van LK3 = 15),
                'dan wordt gevraagd waar dit premiedeel voor is bestemd:
                'Welk soort premie komt het toe (Pensioen = 1, VUT/Vroegpensioen = 2, of overigen = 3):
                Do
                    If UW.ShowDialog("Fijninstelling handmatige premie", "1 = Pensioen" + Environment.NewLine + "2 = Vroegpensioen of Vut" + Environment.NewLine + "3 = Overigen" + Environment.NewLine + "Geef uw keuze", "", weet, False, 0, 0) = DialogResult.Cancel Then
                        LK3(currentLoonCode - 100) = oudLK3 : LK4(currentLoonCode - 100) = oudLK4
                        lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
                        Exit Sub
                    End If
                Integer.TryParse(weet, SoortInd)
                Loop Until SoortInd >= 1 And SoortInd <= 3
                ' The three choices replace the template with fixed detail strings that differ
                ' only in characters 2 to 4.
                If SoortInd = 1 Then
                    LK4(currentLoonCode - 100) = "0011111001NNNNNNNNNNNNNNJRRNNR0"
                ElseIf SoortInd = 2 Then
                    LK4(currentLoonCode - 100) = "0001111001NNNNNNNNNNNNNNJRRNNR0"
                ElseIf SoortInd = 3 Then
                    LK4(currentLoonCode - 100) = "0000111001NNNNNNNNNNNNNNJRRNNR0"
                End If
            End If

            ' Each type gets a fixed pair of ledger accounts: LK5 is the debit index and LK6 the
            ' credit index in the lists. Most types use credit 50, types 0 and 14 use no accounts,
            ' and type 16 credits 70.
            If SoortLK = 0 Then
                'Geen standaard soort
                LK5(currentLoonCode - 100) = "0"
                LK6(currentLoonCode - 100) = "0"
            ElseIf SoortLK = 1 Then
                'Bruto loon per periode
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 2 Then
                'Bruto loon per uur
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 3 Then
                'Netto loon per periode
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 4 Then
                'Netto loon per uur
                LK5(currentLoonCode - 100) = "1"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 5 Then
                'Overuren bruto
                LK5(currentLoonCode - 100) = "6"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 6 Then
                'Overuren netto
                LK5(currentLoonCode - 100) = "6"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 7 Then
                'Vroegere arbeid
                LK5(currentLoonCode - 100) = "2"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 8 Then
                'Bijzondere beloning
                LK5(currentLoonCode - 100) = "7"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 9 Then
                'Vakantiegeld
                LK5(currentLoonCode - 100) = "30"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 10 Then
                'Bovenmatige ZVW vergoeding
                LK5(currentLoonCode - 100) = "33"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 11 Then
                'Levenslooppremie
                LK5(currentLoonCode - 100) = "85"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 12 Then
                'Onkostenvergoeding
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 13 Then
                'Reiskosten huis-werk
                LK5(currentLoonCode - 100) = "41"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 14 Then
                'Loon in natura
                LK5(currentLoonCode - 100) = "0"
                LK6(currentLoonCode - 100) = "0"
            ElseIf SoortLK = 15 Then
                'Handmatige pensioenpremie (werknemerdeel)
                If SoortInd = 1 Then
                    LK5(currentLoonCode - 100) = "70"
                ElseIf SoortInd = 2 Then
                    LK5(currentLoonCode - 100) = "71"
                ElseIf SoortInd = 3 Then
                    LK5(currentLoonCode - 100) = "73"
                End If
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 16 Then
                'Handmatige pensioenpremie (werkgeversdeel)
                LK5(currentLoonCode - 100) = "20"
                LK6(currentLoonCode - 100) = "70"
            ElseIf SoortLK = 17 Then
                'Netto (kosten)vergoeding
                LK5(currentLoonCode - 100) = "51"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 18 Then
                'Netto inhouding
                LK5(currentLoonCode - 100) = "51"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 19 Then
                'Levensloop 
                LK5(currentLoonCode - 100) = "82"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 20 Then
                'Kilometervergoeding
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            ElseIf SoortLK = 21 Then
                'Aantallen
                LK5(currentLoonCode - 100) = "40"
                LK6(currentLoonCode - 100) = "50"
            End If

            ' Moving the list selection fires the SelectedIndexChanged handlers, which write the
            ' same values back into LK5 and LK6.
            lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            'Check of de handmatige premies verwijzen. LK4 bevat de detailinstelling:
            If SoortLK = 15 Or SoortLK = 16 Then
                Dim FM As New frm_Koppeling
                FM.StartPosition = FormStartPosition.Manual
                FM.Location = New Point(Me.Location.X + 100, Me.Location.Y + 75)
                FM.ShowDialog()
            End If

            'Als het noodzakelijk is om de OverUrenFactor in te voeren:
            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                lgs_OverUren.Enabled = True
                MessageBox.Show("Vergeet niet onderin de overurenfactor in te voeren.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_OverUren.AddValue(1)
                LK7(currentLoonCode - 100) = lgs_OverUren.GetalAsFormatted
            ElseIf SoortLK <> 15 And SoortLK <> 16 Then
                LK7(currentLoonCode - 100) = "0.0000"
                lgs_OverUren.AddValue(0)
            End If

            ' Recomputed after LK4 changed, so the next selection of the same type asks about
            ' going back to the standard setting only when that applies.
            loonCodeAdvanced = CheckIfLoonCodeAdvanced()

            ' Index 1 is type 01, bruto loon per periode.
            If lst_Soort.SelectedIndex = 1 Then
                MessageBox.Show("U kunt via Geavanceerd instellen of dit toeslagloon is of niet", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_Click" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frm_Geavanceerd as a modal dialog with the code's trimmed name; for code 100 a notice
    ''' is shown first, but the dialog still opens.
    ''' </summary>
    Private Sub cmd_Geavanceerd_Click(sender As Object, e As EventArgs) Handles cmd_Geavanceerd.Click

        Dim GL As frm_Geavanceerd

        Try
            Fase = 0
            ErBnaam = ""

            If currentLoonCode = 100 Then
                MessageBox.Show("U zit in looncode 100.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            GL = New frm_Geavanceerd
            GL.loonCodeOmschrijving = txt_Naam.Text.Trim
            GL.StartPosition = FormStartPosition.Manual
            GL.Location = New Point(Me.Location.X + 100, Me.Location.Y + 75)
            GL.ShowDialog()
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Geavanceerd_Click" : ErPres()
        End Try

    End Sub

    Private Sub lst_Soort_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Soort.KeyUp

        Try
            Fase = 0
            ErBnaam = ""

            ' Arrow keys change the selection without raising Click, so the Click logic is run
            ' here as well.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                lst_Soort_Click(Me, e)
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_KeyUp" : ErPres()
        End Try

    End Sub

    Private Sub lst_Soort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Soort.SelectedIndexChanged

        Try
            Fase = 0
            ErBnaam = ""

            ' Only marks the data as changed; the type defaults are applied in lst_Soort_Click.
            If Not throughCode Then gegevensGewijzigd = True  'Vlag zetten
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_SelectedIndexChanged" : ErPres()
        End Try

    End Sub

    Private Sub lst_Debet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Debet.SelectedIndexChanged

        Try
            Fase = 0
            ErBnaam = ""

            ' Writes on every selection change, including changes made by code; throughCode only
            ' keeps the changed flag from being set.
            LK5(currentLoonCode - 100) = lst_Debet.SelectedIndex.ToString

            If Not throughCode Then gegevensGewijzigd = True
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Debet_SelectedIndexChanged" : ErPres()
        End Try

    End Sub

    Private Sub lst_Credit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Credit.SelectedIndexChanged

        Try
            Fase = 0
            ErBnaam = ""

            LK6(currentLoonCode - 100) = lst_Credit.SelectedIndex.ToString

            If Not throughCode Then gegevensGewijzigd = True
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Credit_SelectedIndexChanged" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels, which FormClosing uses to keep the form open. No
    ''' clears the flag without saving, but the in-memory arrays keep the user's edits.
    ''' </summary>
    Private Function GegevensOpslaan() As Boolean

        Dim dr As DialogResult

        Try
            Fase = 0
            ErBnaam = ""

            dr = MessageBox.Show("Gegevens zijn gewijzigd. Opslaan?", "LogiSal", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            If dr = DialogResult.Cancel Then
                Return False
            ElseIf dr = DialogResult.No Then
                gegevensGewijzigd = False
                Return True
            Else
                ' opties is filled with "1111" when it has fewer than four characters, before the
                ' codes are written.
                If instellingen.opties.Length < 4 Then instellingen.opties = "1111"
                SchrijfLoonCodes()
                gegevensGewijzigd = False
                Return True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Credit_SelectedIndexChanged" : ErPres()
            Return False
        End Try

    End Function

#End Region

#Region "Printen en Opslaan"

    ''' <summary>
    ''' Fills the print object: a header with the current date and time, the employer name and
    ''' Grondslagen 1 to 10, then one row per slot that has a name.
    ''' </summary>
    Private Sub Gegevens2LoonCodePrint(ByRef loonCodesPrint As objLoonCodesPrint)

        Dim i As Integer

        Try
            Fase = 0
            ErBnaam = ""

            'Vul de LoonCodesPrint hoofding:
            loonCodesPrint.printDatum = Now.ToShortDateString + " " + Now.ToShortTimeString
            loonCodesPrint.werkGever = wgNaam
            loonCodesPrint.grondSlag1 = Grondslagen(1)
            loonCodesPrint.grondSlag2 = Grondslagen(2)
            loonCodesPrint.grondSlag3 = Grondslagen(3)
            loonCodesPrint.grondSlag4 = Grondslagen(4)
            loonCodesPrint.grondSlag5 = Grondslagen(5)
            loonCodesPrint.grondSlag6 = Grondslagen(6)
            loonCodesPrint.grondSlag7 = Grondslagen(7)
            loonCodesPrint.grondSlag8 = Grondslagen(8)
            loonCodesPrint.grondSlag9 = Grondslagen(9)
            loonCodesPrint.grondSlag10 = Grondslagen(10)

            'Vul de loonCodesPrint List:
            Dim loonCode As objLoonCode

            For i = 0 To 99
                ' Only slots whose name is not empty and whose first three characters are not all
                ' blank are printed. Names entered on this screen are padded to 30 characters, so
                ' Substring(0, 3) has text to read.
                If LK2(i) Is Nothing = False And LK2(i).Trim.Length > 0 Then
                    If LK2(i).Substring(0, 3).Trim.Length <> 0 Then
                        loonCode = New objLoonCode
                        VulLoonCodeRij(loonCode, i)
                        loonCodesPrint.listLoonCodes.Add(loonCode)
                    End If
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - Gegevens2LoonCodePrint" : ErPres()
        End Try

    End Sub

    Private Sub cmd_Printen_Click(sender As Object, e As EventArgs) Handles cmd_Printen.Click

        Dim loonCodesPrint As New objLoonCodesPrint

        Try
            Fase = 0
            ErBnaam = ""

            ' The buttons are disabled and the wait cursor is shown before Refresh, so the form
            ' repaints in its busy state before the print data is built.
            cmd_Printen.Text = "Moment a.u.b."
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Printen.Enabled = False
            cmd_Geavanceerd.Enabled = False
            cmd_Verwijderen.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Gegevens2LoonCodePrint(loonCodesPrint)
            Dim FP As New frm_PrintLoonCode
            FP.SetLoonCodesPrint = loonCodesPrint
            ' The print form is shown without blocking and this form is hidden. The buttons are
            ' enabled again right away, so they work when this form is shown again.
            FP.Show()
            Me.Visible = False

            cmd_Printen.Text = "Printen"
            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Printen.Enabled = True
            cmd_Geavanceerd.Enabled = True
            cmd_Verwijderen.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-cmd_Printen_Click" : ErPres()
        End Try

    End Sub

#End Region

    Private Sub lgs_OverUren_Leave(sender As Object, e As EventArgs) Handles lgs_OverUren.Leave
        Try
            ' An empty box leaves LK7 as it was; otherwise LK7 takes the box's formatted value.
            If lgs_OverUren.IsEmpty = False Then LK7(currentLoonCode - 100) = lgs_OverUren.GetalAsFormatted
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_Leave" : ErPres()
        End Try
    End Sub

    Private Sub lgs_OverUren_TextChanged(sender As Object, e As EventArgs) Handles lgs_OverUren.TextChanged

        Try
            Fase = 0
            ErBnaam = ""

            If Not throughCode Then gegevensGewijzigd = True
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_TextChanged" : ErPres()
        End Try

    End Sub

    Private Sub lst_LoonCodes_Click(sender As Object, e As EventArgs) Handles lst_LoonCodes.Click

        Dim str As String

        Try
            Fase = 0
            ErBnaam = ""

            ' Set while the slot is copied into the controls, so the TextChanged and
            ' SelectedIndexChanged handlers do not mark the data as changed.
            throughCode = True
            If lst_LoonCodes.SelectedItems.Count = 0 Then
                'Verwijder knop afzetten, niet mogelijk
                cmd_Verwijderen.Enabled = False
                Exit Sub
            Else
                cmd_Verwijderen.Enabled = True
            End If

            ' The code is read from the first three characters of the row and the name from
            ' position 4 on. For "137 Reiskosten" that gives code 137, slot 37, and the name
            ' "Reiskosten".
            currentLoonCode = ConvertToInt32(lst_LoonCodes.SelectedItem.ToString.Substring(0, 3))
            str = lst_LoonCodes.SelectedItem.ToString.Substring(4)

            If str.Trim.Length = 0 Then
                lbl_Naam.Text = "Vul eerst hier de naam in"
            Else
                lbl_Naam.Text = "Naam"
            End If

            txt_Naam.Text = LK2(currentLoonCode - 100)
            lgs_LoonCodeBedrag.AddValue(LK8(currentLoonCode - 100).Trim)
            lst_Debet.SelectedIndex = ConvertToInt32(LK5(currentLoonCode - 100))
            lst_Credit.SelectedIndex = ConvertToInt32(LK6(currentLoonCode - 100))

            ' The factor box is enabled and filled only when the detail string has J at character
            ' 14 or 15; otherwise it is cleared and disabled.
            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                lgs_OverUren.AddValue(LK7(currentLoonCode - 100))
                lgs_OverUren.Enabled = True
            Else
                lgs_OverUren.Reset()
                lgs_OverUren.Enabled = False
            End If

            loonCodeAdvanced = CheckIfLoonCodeAdvanced()
            ' Setting the type last, after loonCodeAdvanced, keeps the flags correct. A selection
            ' made by code raises no Click, so no type defaults are applied.
            lst_Soort.SelectedIndex = ConvertToInt32(LK3(currentLoonCode - 100))
            throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - lst_LoonCodes_Click" : ErPres()
        End Try

    End Sub

    Private Sub lst_LoonCodes_GotFocus(sender As Object, e As EventArgs) Handles lst_LoonCodes.GotFocus

        Try
            Fase = 0
            ErBnaam = ""

            searchFor = ""
        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_LoonCodes_GotFocus" : ErPres()
        End Try

    End Sub

    Private Sub lst_LoonCodes_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys move through the list directly; any other key marks the entry as a
            ' possible typed code.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_WerkGevers_KeyDown" : ErPres()
        End Try

    End Sub

    Private Sub lst_LoonCodes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_LoonCodes.KeyPress

        Try
            ' Digits are collected and marked handled, so the ListBox does not also jump to an
            ' item by that first character.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor & e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes - frm_LoonCode - lst_WerkGevers_KeyPress" : ErPres()
        End Try

    End Sub

    Private Sub lst_LoonCodes_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyUp

        Try
            Fase = 0
            ErBnaam = ""


            ' Searches only after at least three digits are collected. For example typing 1, 3 and
            ' 7 passes "137" to SelectItem. The selection is then reloaded in either case.
            If searchFor.Length >= 3 And useSearch = True Then
                SelectItem(lst_LoonCodes, searchFor, 3)
            End If

            lst_LoonCodes_Click(Me, e)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lst_Soort_KeyUp" : ErPres()
        End Try

    End Sub

    Private Sub txt_Naam_Enter(sender As Object, e As EventArgs) Handles txt_Naam.Enter

        Try
            Fase = 0
            ErBnaam = ""

            ' BeginInvoke runs SelectAll after the focus change is finished, so a mouse click that
            ' gave focus cannot undo the selection.
            Me.BeginInvoke(CType(Sub() txt_Naam.SelectAll(), Action))

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-txt_Naam_Enter" : ErPres()
        End Try

    End Sub

    Private Sub VulLoonCodeRij(ByRef loonCode As objLoonCode, teller As Integer)
        'Deze functie zet de gegevens van een LoonCode in een objLoonCode
        Dim typering As String
        Dim maxLen As Integer = 15

        Try
            Fase = 0
            ErBnaam = ""

            Fase = teller

            ' The code printed is always the slot plus 100, not LK1, so slot 37 prints as 137.
            loonCode.code = CType(100 + teller, String)
            loonCode.omschrijving = LK2(teller)

            'Het volgende betreft de codes, niet de nummers:
            If grootBoek(ConvertToInt32(LK5(teller))) Is Nothing = False Then
                If grootBoek(ConvertToInt32(LK5(teller))).Length > maxLen Then
                    loonCode.debet = grootBoek(ConvertToInt32(LK5(teller))).Substring(0, maxLen)
                Else
                    loonCode.debet = grootBoek(ConvertToInt32(LK5(teller)))
                End If
            End If

            If grootBoek(ConvertToInt32(LK6(teller))) Is Nothing = False Then
                If grootBoek(ConvertToInt32(LK6(teller))).Length > maxLen Then
                    loonCode.credit = grootBoek(ConvertToInt32(LK6(teller))).Substring(0, maxLen)
                Else
                    loonCode.credit = grootBoek(ConvertToInt32(LK6(teller)))
                End If
            End If

            ' A factor of 900 or more reads WG at (factor minus 900) times 30 plus 20; for example
            ' 903 reads WG(110). A nonzero factor below 900 prints as stored, and zero leaves FK
            ' empty.
            If Val(LK7(teller)) >= 900 Then
                loonCode.FK = WG(((ConvertToInt32(LK7(teller))) - 900) * 30 + 20)
            ElseIf Val(LK7(teller)) < 900 And Val(LK7(teller)) <> 0 Then
                loonCode.FK = LK7(teller)
            End If

            ' Each later test overwrites the earlier result, so the lowest J position from 10 to
            ' 24 wins. For example J at both 10 and 16 gives "Bruto loon per periode". The
            ' full-prefix test and a "2" at character 25 override everything above them.
            typering = ""
            If LK4(teller).Substring(30, 1) = "1" Then typering = "Bijz. beloning"
            If LK4(teller).Substring(23, 1) = "J" Then typering = "WGdeel v.e. premie"
            If LK4(teller).Substring(24, 1) = "J" Then typering = "Handmatige premie"
            If LK4(teller).Substring(21, 1) = "J" Then typering = "Premiespaarloon (vervallen)"
            If LK4(teller).Substring(20, 1) = "J" Then typering = "Spaarloon (vervallen)"
            If LK4(teller).Substring(19, 1) = "J" Then typering = "HuisWerk reisk.verg."
            If LK4(teller).Substring(18, 1) = "J" Then typering = "Alg.Onk.verg."
            If LK4(teller).Substring(16, 1) = "J" Then typering = "Vakantiegeld"
            If LK4(teller).Substring(15, 1) = "J" Then typering = "Netto overuren"
            If LK4(teller).Substring(14, 1) = "J" Then typering = "Bruto overuren"
            If LK4(teller).Substring(13, 1) = "J" Then typering = "Netto loon per uur"
            If LK4(teller).Substring(12, 1) = "J" Then typering = "Netto loon per periode"
            If LK4(teller).Substring(11, 1) = "J" Then typering = "Bruto loon per uur"
            If LK4(teller).Substring(10, 1) = "J" Then typering = "Bruto loon per periode"
            If LK4(teller).Substring(0, 25) = "0000000001NNNNNNNNNNNNNNN" Then typering = "Voorschot/netto uitkering"
            If LK4(teller).Substring(25, 1) = "2" Then typering = "Neto 2e bankrek."
            loonCode.typering = typering

            ' Characters 0 to 9 of the detail string are printed as they are, in the grondslag
            ' column.
            loonCode.grondSlag = LK4(teller).Substring(0, 10)
            ' LK4 must have at least 31 characters for these tests to work, because the highest
            ' position read is 30.
            If LK4(teller).Substring(27, 1) = "R" Then
                loonCode.Waarde = "x"
            End If

            If LK4(teller).Substring(17, 1) = "J" Then
                loonCode.Kolom = "x"
            End If

            If LK4(teller).Substring(30, 1) = "1" Then
                loonCode.Bedrag = "x"
            End If

            If LK4(teller).Substring(22, 1) = "T" Then
                loonCode.ort = "x"
            End If


        Catch ex As Exception
            ErModule = "LoonCodes-frm_PrintLoonCode-VulLoonCodeRij" : ErPres()

        End Try

    End Sub

    Private Sub txt_Naam_LostFocus(sender As Object, e As EventArgs) Handles txt_Naam.LostFocus
        Try
            ' The box is compared with the slot's name, and on a difference the name is stored
            ' padded to 30 characters. For example "Salaris" is stored with 23 trailing spaces.
            If txt_Naam.Text.Trim <> LK2(lst_LoonCodes.SelectedIndex).Trim Then
                ' The list index is used as the slot, which holds because the list is always built
                ' in slot order 0 to 99.
                Dim tell As Integer = lst_LoonCodes.SelectedIndex
                LK2(tell) = txt_Naam.Text.PadRight(30)
                ' All 100 rows are rebuilt so the changed name shows, then the old selection is
                ' restored.
                lst_LoonCodes.Items.Clear()
                Dim i As Integer
                For i = 0 To 99
                    lst_LoonCodes.Items.Add(CStr(Val(LK1(i)) + 100) + " " + LK2(i))
                Next
                gegevensGewijzigd = True
                lst_LoonCodes.SelectedIndex = tell
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_PrintLoonCode-txt_Naam_TextChanged" : ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()

        ' One ToolTip instance serves all four lists.
        Dim TP As New ToolTip

        Try
            Fase = 0
            ErBnaam = ""

            TP.SetToolTip(lst_LoonCodes, "Voor een nieuwe zoekt u een leeg plekje")
            TP.SetToolTip(lst_Debet, "Vergelijk eventueel met andere looncodes")
            TP.SetToolTip(lst_Credit, "Vergelijk eventueel met andere looncodes")
            TP.SetToolTip(lst_Soort, "Gebruik bij voorkeur een van de standaard keuzes")


        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - SetToolTips" : ErPres()
        End Try

    End Sub

    Private Sub ConversieLoonCodeBestand()

        Dim comma As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            ' ErBnaam is set to the file path before each file step, so an error report carries
            ' the file being worked on.
            ErBnaam = Pad + WgNr + "\" + WgNr + "lk.dat"
            If File.Exists(ErBnaam) Then
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    ' Only the first line is checked. After the quotes are removed, a comma at
                    ' index 1 or 2 marks the old format; for example "05","Salaris" becomes 05,Salaris.
                    ' An empty file gives no line, and the resulting error goes to the Catch
                    ' block.
                    Dim line As String = reader.ReadLine.Replace("""", "")
                    If line.Substring(1, 1) = "," Or line.Substring(2, 1) = "," Then comma = True
                End Using
            End If
            ' maslk.fix is converted only when the employer's file is in the old format. In both
            ' files every comma becomes a semicolon, including any inside text.
            If comma Then
                ErBnaam = Pad + "maslk.fix"
                If File.Exists(ErBnaam) Then
                    File.WriteAllText(ErBnaam, (File.ReadAllText(ErBnaam).Replace(",", ";")))
                End If
                ErBnaam = Pad + WgNr + "\" + WgNr + "lk.dat"
                If File.Exists(ErBnaam) Then
                    File.WriteAllText(ErBnaam, (File.ReadAllText(ErBnaam).Replace(",", ";")))
                End If
            End If
        Catch ex As Exception
            ErModule = "LoonCodes - frm_PrintLoonCode - ConversieLoonCodeBestand" : ErPres()
        End Try

    End Sub

    Private Sub lgs_LoonCodeBedrag_Leave(sender As Object, e As EventArgs) Handles lgs_LoonCodeBedrag.Leave

        Try
            ' A zero amount is stored as an empty string, which FillListBoxen trims and loads
            ' back. Any other amount is stored as the files keep it, with a point ("12.50"). Only
            ' an exit that changes the amount marks the data as changed.
            Dim oud As String = LK8(currentLoonCode - 100)
            If lgs_LoonCodeBedrag.GetalAsDouble = 0 Then
                LK8(currentLoonCode - 100) = ""
            Else
                LK8(currentLoonCode - 100) = lgs_LoonCodeBedrag.GetalAsFormatted
            End If
            If LK8(currentLoonCode - 100) <> oud Then gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_OverUren_Leave" : ErPres()
        End Try

    End Sub

    Private Sub lgs_LoonCodeBedrag_TextChanged(sender As Object, e As EventArgs) Handles lgs_LoonCodeBedrag.TextChanged

        Try
            Fase = 0
            ErBnaam = ""

            ' Only typing by the user marks the data as changed; values loaded by code do not.
            If Not throughCode Then gegevensGewijzigd = True
        Catch ex As Exception
            ErModule = "LoonCodes-frm_LoonCode-lgs_LoonCodeBedrag_TextChanged" : ErPres()
        End Try

    End Sub
End Class
