Imports System.Windows.Forms
Imports System.IO.Path
Imports LogiSal.GeneralFunctions
Imports C1.Win.C1Report

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Form Control and Close down."

#Region "Formload and HelpText"

#End Region

#End Region

#Region "Werknemer Gegevens al-Gemene Tab."

#Region "lst_LoonCodes Events"

    ''' <summary>
    ''' Only digit keys are appended, so letters and other keys never enter the buffer. KeyPress
    ''' fires before KeyUp for the same key, so the digit is already in getypteLoonCode when KeyUp
    ''' checks its length.
    ''' </summary>
    Private Sub lst_LoonCodes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_LoonCodes.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                getypteLoonCode &= e.KeyChar
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_LoonCodes.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' Clearing the selection on a key release while a code is being typed means the list
            ' shows no selection while a code is only partly typed. It also stays unselected if the
            ' finished code matches nothing.
            If getypteLoonCode.Length > 0 Then lst_LoonCodes.SelectedIndex = -1

            ' Example: typing 1, 2, 5 gives "125" on the third KeyUp; Val gives 125, inside the 99
            ' to 200 range, so the item whose text begins "125" is selected. Typing 0, 5, 0 gives
            ' 50, below 99, so nothing is selected, but the buffer is still cleared below.
            If getypteLoonCode.Length = 3 Then
                If Val(getypteLoonCode) >= 99 And Val(getypteLoonCode) < 201 Then
                    For ik As Integer = 0 To lst_LoonCodes.Items.Count - 1
                        ' The loop doesn't stop at a match. When several items start with the same
                        ' three characters, each is selected in turn and gets the default amount
                        ' added, and the last one remains selected.
                        If lst_LoonCodes.Items(ik).ToString.Substring(0, 3) = getypteLoonCode Then
                            lst_LoonCodes.SelectedIndex = ik
                            ' GetDefaultBedrag supplies the amount for the code just selected.
                            ' Focus then moves to the amount box so the amount can be edited
                            ' straight away.
                            lgs_LoonCodeBedrag.AddValue(GetDefaultBedrag())
                            lgs_LoonCodeBedrag.Select()
                        End If
                    Next
                End If
                ' Runs after every completed three-digit entry, matched or not. The buffer is then
                ' emptied so the next keystroke starts a new code.
                CheckIfLoonCodeGebruikt()
                getypteLoonCode = ""
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonCodes_KeyUp"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Tabelkleur, Tabelperiode en Vakantiedagen events"

    ''' <summary>
    ''' Table-colour index 1 disables both vacation-day options and forces the normal table. Other
    ''' indices leave the radio buttons as they are, and this handler never re-enables them.
    ''' </summary>
    Private Sub lst_TabelKleur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_TabelKleur.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0

            If lst_TabelKleur.SelectedIndex = 1 Then
                rdb_VakantieDagenMin20.Enabled = False
                rdb_VakantieDagenPlus20.Enabled = False
                rdb_VakantieNormaleTabel.Checked = True
            End If

            ' The radio-button rule above runs even while FormLoad is True; only the write to
            ' Emp(68) is skipped then. The index is stored as text, so index 1 becomes "1".
            If FormLoad = True Then Exit Sub
            Emp(68) = lst_TabelKleur.SelectedIndex.ToString
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_TabelKleur_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


#End Region

#Region "Events voor de loonheffing Tijdvakken"

    ''' <summary>
    ''' Index 0 resets the paired date box lgs_LoonHeffingTijdvak1, while indices 1 and 2 only set
    ''' tg. Index 1 is also the choice GetLoonheffingsKorting counts when deciding its result.
    ''' </summary>
    Private Sub lst_LoonHeffingTijdvak1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak1.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0

            If lst_LoonHeffingTijdvak1.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak1.Reset(False)
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                tg = 1
            ElseIf lst_LoonHeffingTijdvak1.SelectedIndex = 2 Then
                tg = 0
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same three-way rule as the first period list, applied to the second list and its date box
    ''' lgs_LoonHeffingTijdvak2.
    ''' </summary>
    Private Sub lst_LoonHeffingTijdvak2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak2.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0

            If lst_LoonHeffingTijdvak2.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak2.Reset(False)
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                tg = 1
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 2 Then
                tg = 0
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak2_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same three-way rule as the first period list, applied to the third list and its date box
    ''' lgs_LoonHeffingTijdvak3.
    ''' </summary>
    Private Sub lst_LoonHeffingTijdvak3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_LoonHeffingTijdvak3.SelectedIndexChanged
        Try
            ErBnaam = ""
            Fase = 0

            If lst_LoonHeffingTijdvak3.SelectedIndex = 0 Then
                lgs_LoonHeffingTijdvak3.Reset(False)
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                tg = 1
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 2 Then
                tg = 0
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_LoonHeffingTijdvak3_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Werknemer Leeftijds Events"

    ''' <summary>
    ''' An empty box leaves Emp(10) and the age label untouched. Years before 1900 and the current
    ''' year or any later year are refused: the box is reset and focus is returned to it.
    ''' </summary>
    Private Sub lgs_GeboorteDatum_Leave(sender As System.Object, e As System.EventArgs) Handles lgs_GeboorteDatum.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If lgs_GeboorteDatum.IsEmpty Then Exit Sub

            If lgs_GeboorteDatum.DatumAsJaar < 1900 Then
                MessageBox.Show("Werknemer kan niet geboren zijn voor 1900.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_GeboorteDatum.Reset(False)
                lgs_GeboorteDatum.Focus()
            ElseIf lgs_GeboorteDatum.DatumAsJaar >= Now.Year Then
                MessageBox.Show("Werknemer kan niet geboren zijn in dit jaar.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_GeboorteDatum.Reset(False)
                lgs_GeboorteDatum.Focus()
            End If

            ' ZieLeeftijd reads the birth date from Emp(10), not from the box, so this copy has to
            ' happen before the call.
            Emp(10) = lgs_GeboorteDatum.DatumAsForFile
            ZieLeeftijd()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_GeboorteDatum_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Skipped during an import. Today's date goes to LeeftijdOpDatum as a string. In a .NET custom
    ''' format "/" is replaced by the current culture's date separator, so that string's separator
    ''' follows the culture, and the two-digit year drops the century.
    ''' </summary>
    Private Sub ZieLeeftijd()
        Try
            If StatusImport = True Then Exit Sub

            Dim jaar As String = DateTime.Now.ToString("dd/MM/yy")
            lblLeeftijd.Text = LeeftijdOpDatum(Emp(10), jaar).ToString
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-ZieLeeftijd"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Historische Datum indienst Events"

    ''' <summary>
    ''' Years before 1900, or more than one past instellingen.boekJaar, are refused with a message:
    ''' the box is put back to Emp(44) and reselected. With a booking year Y, year Y+1 passes and
    ''' Y+2 is refused. A non-numeric boekJaar makes Int32.Parse throw, which ends in the Catch.
    ''' </summary>
    Private Sub lgs_HistorischInDienst_Leave(sender As System.Object, e As System.EventArgs) Handles lgs_HistorischInDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If lgs_HistorischInDienst.IsEmpty Then Exit Sub

            If lgs_HistorischInDienst.DatumAsJaar < 1900 Then
                MessageBox.Show("Jaartal kan niet voor 1900 liggen.", "Controle Historische datum in dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_HistorischInDienst.AddValue(Emp(44), True)
                lgs_HistorischInDienst.Select()
                Exit Sub
            ElseIf lgs_HistorischInDienst.DatumAsJaar > Int32.Parse(instellingen.boekJaar) + 1 Then
                MessageBox.Show("Jaartal klopt niet.", "Controle Historische datum in dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_HistorischInDienst.AddValue(Emp(44), True)
                lgs_HistorischInDienst.Select()
                Exit Sub
            End If

            ' Reached only when the checks showed no message, so Emp(44) takes the box's current
            ' file value.
            Emp(44) = lgs_HistorischInDienst.DatumAsForFile
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_HistorischInDienst_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Werknemer Datum uit Dienst Events"

    ''' <summary>
    ''' An empty box skips every check. The year floor here is 1990, not 1900. When a start date is
    ''' present, ControleOpDatum with VoorDatum reports an end date lying before it, and the box is
    ''' reselected with a message.
    ''' </summary>
    Private Sub lgs_DatumUitDienst_Leave(sender As System.Object, e As System.EventArgs) Handles lgs_DatumUitDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If lgs_DatumUitDienst.IsEmpty Then Exit Sub

            If lgs_DatumUitDienst.DatumAsJaar < 1990 Then
                MessageBox.Show("Het jaar van deze datum klopt niet.", "Datum uit dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumUitDienst.Select()
            ElseIf Not lgs_DatumInDienst.IsEmpty Then
                If lgs_DatumUitDienst.ControleOpDatum(lgs_DatumInDienst.DatumAsDate, LogiSal.LogiSalDateBox.CheckOpties.VoorDatum) Then
                    MessageBox.Show("Datum uit dienst moet zijn op of na datum in dienst. Vul anders 00/00/0000 in.", "Datum uit dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_DatumUitDienst.Select()
                End If
            End If

            ' Any text other than the all-zero date shows the end-of-employment reason controls;
            ' this handler never hides them again.
            If lgs_DatumUitDienst.Text <> "00-00-0000" Then
                lbl_RedenEindeIKV.Visible = True
                Lst_RedenEindeIKV.Visible = True
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumUitDienst_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Werknemer Achternaam Events"

    Private Sub txt_AchterNaam_Enter(sender As System.Object, e As System.EventArgs) Handles txt_AchterNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' The selection call is queued with BeginInvoke, so it runs on the UI thread after the
            ' current Enter processing has finished rather than inside it.
            BeginInvoke(New Action(AddressOf SelectSurnameText))
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_AchterNaam_GotFocus(sender As Object, e As EventArgs) Handles txt_AchterNaam.GotFocus
        Try
            ErBnaam = ""
            Fase = 0
            ' GotFocus follows Enter, so the snapshot holds the text before any editing in this
            ' visit.
            achterNaam = txt_AchterNaam.Text
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txt_AchterNaam_Leave(sender As System.Object, e As System.EventArgs) Handles txt_AchterNaam.Leave
        Try
            ErBnaam = ""
            Fase = 0

            ' Prefixing "" turns a Nothing Text into an empty string for the test. An empty
            ' surname only warns and doesn't block leaving the box. Otherwise only the first
            ' character is uppercased: "jansen" becomes "Jansen", and the rest of the text keeps
            ' its case.
            If "" & txt_AchterNaam.Text = "" Then
                MessageBox.Show("U heeft bovenin nog geen achternaam ingevoerd.", "Waarschuwing", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                txt_AchterNaam.Text = txt_AchterNaam.Text.Substring(0, 1).ToUpper & txt_AchterNaam.Text.Substring(1)
            End If

            ' TC gets the trimmed surname, cut to 35 characters and right-padded to exactly 35.
            ' The box itself keeps the unpadded text.
            TC = txt_AchterNaam.Text.Trim
            If TC.Length > 35 Then TC = TC.Substring(0, 35)
            TC = TC.PadRight(35)

            ' The comparison is with the GotFocus snapshot, so capitalising alone counts as a
            ' change: "jansen" on entry leaves as "Jansen" and the index line is rebuilt.
            If txt_AchterNaam.Text <> achterNaam Then NieuweEmployeeInIndex()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_AchterNaam_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Searches EmpDex from 1 to EmpLaatste for the first entry whose first four characters equal
    ''' EmpNr. That entry is replaced with CreateEmpDexRegel and the index is written with
    ''' SchrijfEmpDex. When no entry matches, a message is shown and nothing is written.
    ''' </summary>
    Private Sub NieuweEmployeeInIndex()
        Dim index As Integer
        Dim ok As Boolean = False

        Try
            ErBnaam = ""
            Fase = 0

            For ind As Integer = 1 To EmpLaatste
                If EmpDex(ind).Substring(0, 4) = EmpNr Then
                    index = ind
                    ok = True
                    Exit For
                End If
            Next
            If Not ok Then
                MessageBox.Show("Werknemernummer niet gevonden", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            EmpDex(index) = CreateEmpDexRegel()
            SchrijfEmpDex()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-NieuweEmployeeInIndex"
            ErPres()
        End Try

    End Sub

#End Region

#Region "Werknemer Voornaam Events"

    Private Sub txt_VoorNaam_Enter(sender As System.Object, e As System.EventArgs) Handles txt_VoorNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' The selection call is queued with BeginInvoke, so it runs after the current Enter
            ' processing has finished.
            BeginInvoke(New Action(AddressOf SelectFirstNameText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorNaam_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the surname box, the padded 35-character value is written back into the box. The text
    ''' therefore keeps trailing spaces, and a blank first name becomes 35 spaces. The index is
    ''' rewritten on every leave, changed or not.
    ''' </summary>
    Private Sub txt_VoorNaam_Leave(sender As System.Object, e As System.EventArgs) Handles txt_VoorNaam.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If txt_VoorNaam.Text.Trim.Length <> 0 Then
                txt_VoorNaam.Text = txt_VoorNaam.Text.Substring(0, 1).ToUpper & txt_VoorNaam.Text.Substring(1)
            End If

            Dim tekst As String = txt_VoorNaam.Text.Trim
            If tekst.Length > 35 Then tekst = tekst.Substring(0, 35)
            tekst = tekst.PadRight(35)

            txt_VoorNaam.Text = tekst
            NieuweEmployeeInIndex()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorNaam_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Werknemer GeboorteNaam Events"

    Private Sub txt_GeboorteNaam_Enter(sender As System.Object, e As System.EventArgs) Handles txt_GeboorteNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            BeginInvoke(New Action(AddressOf SelectBirthNameText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_GeboorteNaam_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A blank birth name exits with the text as it is. Otherwise the first character is uppercased
    ''' and the box gets the trimmed text, cut or padded to 35 characters. The index is not touched.
    ''' </summary>
    Private Sub txt_GeboorteNaam_Leave(sender As System.Object, e As System.EventArgs) Handles txt_GeboorteNaam.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If txt_GeboorteNaam.Text.Trim.Length = 0 Then Exit Sub

            txt_GeboorteNaam.Text = txt_GeboorteNaam.Text.Substring(0, 1).ToUpper & txt_GeboorteNaam.Text.Substring(1)

            Dim tekst As String = txt_GeboorteNaam.Text.Trim
            If tekst.Length > 35 Then tekst = tekst.Substring(0, 35)
            tekst = tekst.PadRight(35)

            txt_GeboorteNaam.Text = tekst
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_GeboorteNaam_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txt_GeboorteNaamVoorVoegsel_Enter(sender As System.Object, e As System.EventArgs) Handles txt_GeboorteNaamVoorVoegsel.Enter
        Try
            Fase = 0
            ErBnaam = ""
            BeginInvoke(New Action(AddressOf SelectBirthNamePrefixText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_GeboorteNaamVoorVoegsel_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only a truly empty prefix exits early; whitespace passes and becomes 35 spaces. The prefix's
    ''' case is kept, so "van" stays lower-case when padded to 35.
    ''' </summary>
    Private Sub txt_GeboorteNaamVoorVoegsel_Leave(sender As System.Object, e As System.EventArgs) Handles txt_GeboorteNaamVoorVoegsel.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If "" & txt_GeboorteNaamVoorVoegsel.Text = "" Then Exit Sub

            Dim tekst As String = txt_GeboorteNaamVoorVoegsel.Text.Trim
            If tekst.Length > 35 Then tekst = tekst.Substring(0, 35)
            tekst = tekst.PadRight(35)

            txt_GeboorteNaamVoorVoegsel.Text = tekst
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_GeboorteNaamVoorVoegsel_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Werknemer Voorletters Events"

    Private Sub txt_VoorLetters_Enter(sender As System.Object, e As System.EventArgs) Handles txt_VoorLetters.Enter
        Try
            Fase = 0
            ErBnaam = ""
            BeginInvoke(New Action(AddressOf SelectInitialsText))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorLetters_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_VoorLetters_GotFocus(sender As Object, e As EventArgs) Handles txt_VoorLetters.GotFocus
        Try
            ErBnaam = ""
            Fase = 0
            voorLetters = txt_VoorLetters.Text
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorLetters_GotFocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first character is uppercased and the width is 10: "j.p." becomes "J.p." plus six
    ''' spaces. Because the box now holds the padded text, a later visit without edits matches the
    ''' snapshot and skips the index rewrite.
    ''' </summary>
    Private Sub txt_VoorLetters_Leave(sender As System.Object, e As System.EventArgs) Handles txt_VoorLetters.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If "" & txt_VoorLetters.Text = "" Then Exit Sub

            txt_VoorLetters.Text = txt_VoorLetters.Text.Substring(0, 1).ToUpper & txt_VoorLetters.Text.Substring(1)
            Dim tekst As String = txt_VoorLetters.Text.Trim
            If tekst.Length > 10 Then tekst = tekst.Substring(0, 10)
            tekst = tekst.PadRight(10)
            txt_VoorLetters.Text = tekst
            If txt_VoorLetters.Text <> voorLetters Then NieuweEmployeeInIndex()
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-txt_VoorLetters_Leave"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Print stamkaartGegevens"

    ''' <summary>
    ''' Nothing happens when EmployeeChecks fails. Otherwise the buttons are switched off with
    ''' KnoppenUit and the record is stored through EmployeeToArray, EmployeeToFile and
    ''' SaveOmschrijvingToFile. The print form is then shown modally, and KnoppenAan runs after
    ''' that dialog closes or after an error is reported.
    ''' </summary>
    Private Sub cmd_MsvPrint_Click(sender As System.Object, e As System.EventArgs) Handles cmd_MsvPrint.Click
        Dim stamGegevens As StamKaartGegevens = Nothing
        Dim samengeVoegdeNaam As String

        Try
            ErBnaam = ""
            Fase = 0

            If EmployeeChecks() = False Then Exit Sub

            KnoppenUit()

            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()

            ' Each part is trimmed and joined with single spaces, then the whole is trimmed.
            ' "Vries", "J.", "de" gives "Vries J. de", and an empty prefix leaves "Vries J."
            ' without a trailing space.
            samengeVoegdeNaam = (txt_AchterNaam.Text.Trim & " " & txt_VoorLetters.Text.Trim & " " & txt_VoorVoegsel.Text.Trim).Trim

            stamGegevens.naamWn = samengeVoegdeNaam
            stamGegevens.dienstVerband = cbo_DienstVerband.SelectedItem.ToString
            stamGegevens.invloedVerzekeringsPlicht = cbo_InvloedVerzekeringsPlicht.SelectedItem.ToString
            ' The CAO code is read from the combo's Text, so typed text is taken as well as a
            ' listed item; the other combo values come from SelectedItem.
            stamGegevens.caoCode = cbo_Cao.Text
            stamGegevens.arbeidsPatroon = cbo_ArbeidsPatroon.SelectedItem.ToString
            ' GetLoonheffingsKorting gives 1 or 0, which ConvertToJaNee turns into the printed
            ' value.
            stamGegevens.loonHeffingsKorting = ConvertToJaNee(GetLoonheffingsKorting).ToString
            stamGegevens.tabelPeriode = lst_TabelPeriode.SelectedItem.ToString


            Dim printWerknemer As New frm_PrintWerknemer()
            printWerknemer.PrintOnderdeel = frm_PrintWerknemer.Onderdeel.PrintMeldingSocialeVerz
            printWerknemer.PrintGegevens = stamGegevens
            printWerknemer.ShowDialog()
            printWerknemer.Dispose()

            KnoppenAan()

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_MsvPrint_Click"
            ErPres()
            KnoppenAan()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when any of the three period lists has index 1 selected, checked in the order 1,
    ''' 2, 3. For example, list 1 at index 2 and list 2 at index 1 gives 1. No selection (-1), or
    ''' only indices 0 and 2, gives 0, as does any exception.
    ''' </summary>
    Private Function GetLoonheffingsKorting() As Integer
        Try
            If lst_LoonHeffingTijdvak1.SelectedIndex = 1 Then
                Return 1
            ElseIf lst_LoonHeffingTijdvak2.SelectedIndex = 1 Then
                Return 1
            ElseIf lst_LoonHeffingTijdvak3.SelectedIndex = 1 Then
                Return 1
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-GetLoonheffingsKorting"
            ErPres()
            Return 0
        End Try
    End Function

#End Region

#End Region

End Class
