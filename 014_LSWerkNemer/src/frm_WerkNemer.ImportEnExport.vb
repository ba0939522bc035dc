Imports LogiSal.GeneralFunctions
Imports System.IO
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub cmd_WebImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_WebImport.Click
        ' waarde holds each imported field in turn; ErrMsg collects the problems that the final
        ' message shows.
        Dim waarde As String = ""
        Dim Bruto As String = ""
        Dim ErrMsg As String
        Dim afdeling As Integer
        Dim Bt As Integer
        ErrMsg = ""
        afdeling = 0
        ' Bt is the next free slot in Ber. It starts at 1, so the ZIP branch never writes Ber(0).
        Bt = 1

        Try

            Dim Tot As Integer
            Dim Extensie As String
            Fase = 51
            ofd_Import.Title = "Openen ZIP of XML bestand met Web-Import"
            Fase = 55
            ofd_Import.Filter = "ZIP bestanden (*.zip)|*.zip|XML bestanden (*.xml)|*.xml"
            Fase = 58
            ofd_Import.FilterIndex = 1

            Dim entry As C1.C1Zip.C1ZipEntry
            Dim File As C1.C1Zip.C1ZipFile
            File = New C1.C1Zip.C1ZipFile
            Dim Zipstream As IO.Stream
            Dim Rd As IO.StreamReader

            Fase = 61
            ' Cancelling the dialog skips all filling and saving and goes straight to clearing
            ' StatusImport.
            If ofd_Import.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Fase = 61
                ' The format is chosen from the last three characters of the path, compared
                ' without regard to case, so "data.ZIP" and "data.zip" both take the ZIP branch.
                Extensie = Microsoft.VisualBasic.Right(ofd_Import.FileName, 3)
                If Extensie.ToUpper = "XML" Then
                    Bnaam = ofd_Import.FileName
                    LeesWebImport(Bnaam)
                    ' When the check fails, the handler returns before any form field is touched,
                    ' and StatusImport has not been set yet.
                    If CheckImportbestand() = False Then
                        MessageBox.Show("Niet herkend als importbestand voor LogiSal")
                        Return
                    End If
                ElseIf Extensie.ToUpper = "ZIP" Then
                    File.Open(ofd_Import.FileName)
                    Try
                    Fase = 63
                    ' The password is set before any entry is opened, so that OpenReader can read
                    ' the protected entries.
                    File.Password = "ZIP_PASSWORD_PLACEHOLDER"
                    Fase = 65
                    ' Reading Entries(0) throws on an empty archive, which sends control to the
                    ' Catch. The loop below then reassigns entry.
                    entry = File.Entries(0)
                    Tot = File.Entries.Count

                    Fase = 651
                    ' Lines from all entries are appended one after another into Ber, because Bt
                    ' is never reset between entries. With two entries of 30 and 20 lines,
                    ' Ber(1..50) are filled and BerLaatste ends at 51.
                    For Each entry In File.Entries
                        Fase = 66
                        Zipstream = entry.OpenReader
                        Fase = 661
                        Rd = New System.IO.StreamReader(Zipstream)
                        Try

                        Fase = 67
                        Do While Rd.EndOfStream = False
                            ' Each line is trimmed so that the tag lookups are not disturbed by
                            ' indentation.
                            Ber(Bt) = Rd.ReadLine.Trim
                            Bt = Bt + 1
                        Loop
                        Fase = 69
                        BerLaatste = Bt
                        ' Closing the reader also closes the entry stream it wraps.
                        Finally
                        Rd.Close()
                        End Try

                    Next
                    Finally
                        File.Close()
                    End Try
                    If CheckImportbestand() = False Then
                        MessageBox.Show("Niet herkend als importbestand voor LogiSal")
                        Return
                    End If
                End If
                ' StatusImport stays True while the fields are filled and is cleared on both the
                ' normal path and the error path.
                WerknemerGeneral.StatusImport = True

                Fase = 3000
                txt_AchterNaam.Text = GetValueFromArray("SignNm", 10, BerLaatste)
                txt_VoorVoegsel.Text = GetValueFromArray("VoorvSN", 10, BerLaatste)
                txt_VoorLetters.Text = GetValueFromArray("Voorl", 10, BerLaatste)
                txt_GeboorteNaam.Text = GetValueFromArray("GeboorNm", 10, BerLaatste)
                txt_GeboorteNaamVoorVoegsel.Text = GetValueFromArray("VoorvGN", 10, BerLaatste)
                txt_Straat.Text = GetValueFromArray("Str", 10, BerLaatste)
                txt_HuisNummer.Text = (GetValueFromArray("Huisnr", 10, BerLaatste) & " " & GetValueFromArray("HuisnrToev", 10, BerLaatste)).Trim
                txt_Postcode.Text = GetValueFromArray("Pc", 10, BerLaatste)
                txt_PlaatsNaam.Text = GetValueFromArray("Woonpl", 10, BerLaatste)
                txt_Email.Text = GetValueFromArray("Email", 10, BerLaatste)
                txt_TelefoonNummer.Text = GetValueFromArray("TelNr", 10, BerLaatste)

                Fase = 3020
                waarde = GetValueFromArray("Bsn", 10, BerLaatste)
                ' A BSN that fails the check is not stored, and a note is added to ErrMsg instead.
                If CheckBSNNummer(waarde, False) Then
                    lgs_BsnNummer.AddValue(waarde)
                Else
                    ErrMsg = "BSN afgekeurd cq niet opgenomen." & System.Environment.NewLine
                End If

                Fase = 3030
                waarde = GetValueFromArray("GebDat", 10, BerLaatste)
                ' The import date is yyyy-mm-dd and the field expects dd-mm-yyyy: the last two
                ' characters become the day, Substring(5, 2) becomes the month and the first four
                ' become the year.
                If waarde.Length = 10 Then
                    waarde = waarde.Substring(waarde.Length - 2) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_GeboorteDatum.AddValue(waarde, True)
                    ZieLeeftijd()
                ElseIf waarde.Length = 9 Then
                    waarde = "0" & waarde.Substring(waarde.Length - 1) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_GeboorteDatum.AddValue(waarde, True)
                    ZieLeeftijd()
                End If

                Fase = 3040
                waarde = GetValueFromArray("BurgSt", 10, BerLaatste)
                ' Matching is exact and case-sensitive. Any value other than these two clears the
                ' selection with -1.
                If waarde = "Gehuwd" Then
                    cbo_BurgerlijkeStaat.SelectedIndex = 2
                ElseIf waarde = "Ongehuwd" Then
                    cbo_BurgerlijkeStaat.SelectedIndex = 1
                Else
                    cbo_BurgerlijkeStaat.SelectedIndex = -1
                End If

                Fase = 3050
                waarde = GetValueFromArray("Geslacht", 10, BerLaatste)
                ' Any value other than "Man" or "Vrouw" selects index 0.
                If waarde = "Man" Then
                    cbo_MV.SelectedIndex = 1
                ElseIf waarde = "Vrouw" Then
                    cbo_MV.SelectedIndex = 2
                Else
                    cbo_MV.SelectedIndex = 0
                End If
                txt_Beroep.Text = GetValueFromArray("BeroepOm", 10, BerLaatste)

                Fase = 3060
                waarde = GetValueFromArray("Did", 10, BerLaatste)
                If waarde.Length = 10 Then
                    waarde = waarde.Substring(waarde.Length - 2) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_DatumInDienst.AddValue(waarde, False)
                    'eventuele correctie plaats vervallen Datum1maand.
                    If Convert.ToDouble(waarde.Substring(waarde.Length - 4)) = AP(33) Then
                        lgs_LoonHeffingTijdvak1.AddValue(waarde.Substring(0, 5), False)
                    Else
                        lgs_LoonHeffingTijdvak1.AddValue("01/01", False)
                    End If

                ElseIf waarde.Length = 9 Then
                    waarde = "0" & waarde.Substring(waarde.Length - 1) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_DatumInDienst.AddValue(waarde, False)
                    'eventuele correctie plaats vervallen Datum1maand.
                    If Convert.ToDouble(waarde.Substring(waarde.Length - 4)) = AP(33) Then
                        lgs_LoonHeffingTijdvak1.AddValue(waarde.Substring(0, 5), False)
                    Else
                        lgs_LoonHeffingTijdvak1.AddValue("01/01", False)
                    End If

                End If

                Fase = 3070
                waarde = GetValueFromArray("Dud", 10, BerLaatste)
                ' Unlike a missing start date, which is skipped silently, a missing or badly sized
                ' end date adds a line to ErrMsg.
                If waarde.Length = 10 Then
                    waarde = waarde.Substring(waarde.Length - 2) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_DatumEindContract.AddValue(waarde, False)
                ElseIf waarde.Length = 9 Then
                    waarde = "0" & waarde.Substring(waarde.Length - 1) & "-" & waarde.Substring(5, 2) & "-" & waarde.Substring(0, 4)
                    lgs_DatumEindContract.AddValue(waarde, False)
                Else
                    ErrMsg = ErrMsg & "Datum eind contract niet opgenomen" & System.Environment.NewLine
                End If

                Fase = 3080
                waarde = GetValueFromArray("ContrDuur", 10, BerLaatste)
                ' Anything except "Onbepaald", including an empty value, selects index 1.
                If waarde = "Onbepaald" Then
                    cbo_ContractsDuur.SelectedIndex = 0
                Else
                    cbo_ContractsDuur.SelectedIndex = 1
                End If

                Fase = 3090
                waarde = GetValueFromArray("DagenWeek", 10, BerLaatste)
                ' Val reads leading digits, so "6" is capped to "5". Text that is not numeric
                ' gives 0 and is passed on unchanged.
                If Val(waarde) > 5 Then waarde = "5"
                lgs_LoonDagenWeek.AddValue(waarde)
                waarde = GetValueFromArray("UrenWeek", 10, BerLaatste)
                ' Weekly hours are capped the same way: "45" becomes "40".
                If Val(waarde) > 40 Then waarde = "40"
                lgs_UrenWeek.AddValue(waarde)

                Fase = 3100
                waarde = GetValueFromArray("LhKort", 10, BerLaatste)
                ' "Ja" selects 1, "Nee" selects 2, and anything else selects 0.
                If waarde = "Ja" Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 1
                ElseIf waarde = "Nee" Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 2
                Else
                    lst_LoonHeffingTijdvak1.SelectedIndex = 0
                End If

                Fase = 3110
                waarde = GetValueFromArray("Betaaltijdvak", 10, BerLaatste)
                ' The comparisons are case-sensitive: "Maand" is capitalised while the other
                ' values are lowercase. An unknown value falls back to index 0, the same as
                ' "Maand".
                If waarde = "Maand" Then
                    lst_TabelPeriode.SelectedIndex = 0
                ElseIf waarde = "4weken" Then
                    lst_TabelPeriode.SelectedIndex = 2
                ElseIf waarde = "week" Then
                    lst_TabelPeriode.SelectedIndex = 1
                ElseIf waarde = "dag" Then
                    lst_TabelPeriode.SelectedIndex = 4
                ElseIf waarde = "kwartaal" Then
                    lst_TabelPeriode.SelectedIndex = 3
                Else
                    lst_TabelPeriode.SelectedIndex = 0
                End If

                Fase = 3120
                waarde = GetValueFromArray("BruNet", 10, BerLaatste)
                ' The comma is replaced because Val only accepts a period as the decimal point.
                ' "1234,56" becomes "1234.56", giving 1234.56; without the replacement Val would
                ' stop at the comma and return 1234.
                Bruto = GetValueFromArray("Salaris", 10, BerLaatste).Replace(",", ".")
                ' A zero, empty or non-numeric salary adds no pay code.
                If Val(Bruto) > 0 Then
                    If waarde = "Netto" Then
                        ' WlkLaatste is raised before writing, so each new pay code takes the slot
                        ' after the last used one. Row 1 holds the code and row 2 the amount.
                        WlkLaatste = WlkLaatste + 1
                        ' The code depends on the amount: a Netto salary of 15.50 is not above 40,
                        ' so it gets "112", while 2500 gets "110". For other values the codes are
                        ' "102" and "100".
                        If Val(Bruto) > 40 Then
                            Wlk(1, WlkLaatste) = "110"
                        Else
                            Wlk(1, WlkLaatste) = "112"
                        End If
                        Wlk(2, WlkLaatste) = Bruto
                    Else
                        WlkLaatste = WlkLaatste + 1
                        If Val(Bruto) > 40 Then
                            Wlk(1, WlkLaatste) = "100"
                        Else
                            Wlk(1, WlkLaatste) = "102"
                        End If
                        Wlk(2, WlkLaatste) = Bruto
                    End If
                End If

                Fase = 3130
                waarde = GetValueFromArray("Afd", 10, BerLaatste)
                ' The imported department number counts from 1 and the combo index from 0, so "3"
                ' selects index 2.
                afdeling = ConvertToInt32(Val(waarde) - 1)
                ' A missing or zero department gives -1 and is clamped to 0. Numbers above 100
                ' also fall back to 0.
                If afdeling < 0 Then afdeling = 0
                If afdeling > 99 Then afdeling = 0
                cbo_Afdeling.SelectedIndex = afdeling

                Fase = 3140
                waarde = GetValueFromArray("Bank", 10, BerLaatste)
                ' Values of five characters or fewer are ignored. A stored account number is
                ' passed through the field's Leave handler so that its follow-up processing runs
                ' as if the user had left the field.
                If waarde.Length > 5 Then
                    lgs_Netto1RekNr.AddValue(waarde, True)
                    If lgs_Netto1RekNr.IsEmpty = False Then
                        lgs_Netto1RekNr_Leave(Me, e)
                    End If
                End If

                Fase = 3150
                waarde = GetValueFromArray("Oproepkracht", 10, BerLaatste)
                ' Other values leave the current selection unchanged.
                If waarde = "Zonder verplichting" Then
                    cbo_InvloedVerzekeringsPlicht.SelectedIndex = 4
                ElseIf waarde = "Met verplichting" Then
                    cbo_InvloedVerzekeringsPlicht.SelectedIndex = 5
                End If

                Fase = 3160
                waarde = GetValueFromArray("AutoZaak", 10, BerLaatste)
                ' This amount is stored as read, without the comma replacement used for Reisk and
                ' Onk.
                If Val(waarde) > 0 Then
                    WlkLaatste = WlkLaatste + 1
                    'GrootboekRekening 118 
                    Wlk(1, WlkLaatste) = "118"
                    Wlk(2, WlkLaatste) = waarde
                End If

                Fase = 3170
                waarde = GetValueFromArray("Reisk", 10, BerLaatste).Replace(",", ".")
                If Val(waarde) > 0 Then
                    WlkLaatste = WlkLaatste + 1
                    'GrootboekRekening 182
                    Wlk(1, WlkLaatste) = "182"
                    Wlk(2, WlkLaatste) = waarde
                End If

                Fase = 3180
                waarde = GetValueFromArray("Onk", 10, BerLaatste).Replace(",", ".")
                If Val(waarde) > 0 Then
                    WlkLaatste = WlkLaatste + 1
                    'GrootboekRekening 180
                    Wlk(1, WlkLaatste) = "180"
                    Wlk(2, WlkLaatste) = waarde
                End If

                Fase = 3200
                ' The grid is filled only after all pay codes have been appended to Wlk, so it
                ' shows the imported codes as well.
                VulGridLoonCodes()

                Fase = 3210
                tbc_WerkNemer.SelectedTab = tpg_LoonED

                ' The collected problems are shown before the employee is saved. The save happens
                ' whatever ErrMsg contains.
                MessageBox.Show(ErrMsg & "Controleer vooral de looncodes.", "Web-import", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Fase = 3230
                ' The index entry is created first, then the form values are copied to the array
                ' and written to file. NweEmp is cleared only after the write.
                NieuweEmployeeInIndex()

                Fase = 3240
                EmployeeToArray()

                Fase = 3250
                EmployeeToFile()

                WerknemerGeneral.NweEmp = False

                Fase = 3260
                LoadActions()

            End If
            Fase = 3999
            WerknemerGeneral.StatusImport = False
        Catch ex As Exception
            WerknemerGeneral.StatusImport = False
            ErModule = "frm_Werknemer - cmd_WebImport_Click-AVG"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Scans Ber(begin) to Ber(einde) for the first line that contains veld anywhere. It sets P1 to
    ''' just past the first "&gt;" and P2 to the next "&lt;". For "&lt;Str&gt;Kerk&lt;/Str&gt;", P1
    ''' is 5 and P2 is 9, so the value spans P1 to P2. Because the match is by substring, a shorter
    ''' tag also matches longer ones, and the first hit wins. Any exception, such as an index beyond
    ''' Ber, returns False.
    ''' </summary>
    Private Function ZoekInX(ByVal veld As String, ByVal begin As Integer, ByVal einde As Integer) As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            Dim program As Integer

            For program = begin To einde
                If Ber(program).IndexOf(veld) <> -1 Then
                    P1 = Ber(program).IndexOf(">") + 1
                    P2 = Ber(program).IndexOf("<", P1)
                    Return True
                End If
            Next
            Return False

        Catch ex As Exception
            ErModule = "frm_Werknemer - ZoekInX"
            ErPres()
            Return False
        End Try

    End Function
    Private Sub cmd_Cumulatieven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cumulatieven.Click
        Dim Fcumul As New frm_Cumulatieven
        Try
            ErBnaam = ""
            Fase = 0
            Fcumul.ShowDialog()
            ' The rostered hours and days are copied to the form only when the modal dialog leaves
            ' a positive number of hours.
            If WerknemerGeneral.roosterUren > 0 Then   'kan pas buiten cumulatieven gebeuren.
                lgs_UrenWeek.AddValue(WerknemerGeneral.roosterUren)
                lgs_LoonDagenWeek.AddValue(WerknemerGeneral.roosterDagen)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Cumulatieven_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_TweedeContract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_TweedeContract.Click

        Try
            ErBnaam = ""
            Fase = 0
            Dim Dalet As String
            Dalet = "Met deze functie start u de procedure om een werknemer te kopieren." & Environment.NewLine
            Dalet = Dalet & "Dit kan handig zijn als u een nieuwe arbeidsverhouding met dezelfde werknemer aan gaat." & Environment.NewLine
            Dalet = Dalet & "Of als u deze werknemer wilt kopieren naar een andere werkgever." & Environment.NewLine
            Dalet = Dalet & "Als dat inderdaad is wat u wenst dan klikt u hierna op NIEUW" & Environment.NewLine
            Dalet = Dalet & "(eventueel na het selecteren van een andere werkgever)." & Environment.NewLine & Environment.NewLine
            Dalet = Dalet & "Weet u zeker dat u een kopie van deze werknemer wilt maken?"
            ' Yes stores the current employee and employer numbers with the copy flag and then
            ' runs the back button handler to leave this screen. No clears the flag so that no
            ' earlier copy request carries over.
            If MessageBox.Show(Dalet, "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                'gegevens van de werknemer naar de nieuwe werknemer?
                WerknemerGeneral.ArbeidsVerhouding2 = True
                WerknemerGeneral.AV2Emp = EmpNr
                WerknemerGeneral.AV2Wg = WgNr
                cmd_Terug_Click(sender, e)
            Else
                WerknemerGeneral.ArbeidsVerhouding2 = False
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_TweedeContract_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_VpmMsvExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_VpmMsvExport.Click
        Dim Q As Integer
        Dim Aandnot As Boolean = False
        Try
            ErBnaam = ""
            Fase = 0
            ' The directory is checked only when WG(44) is 1 or 3. Directory.Exists returns False
            ' for an empty path, so an unset directory also stops the export here.
            If (Val(WG(44)) = 3 Or Val(WG(44)) = 1) And Not Directory.Exists(WG(45)) Then
                MessageBox.Show("De opgegeven directory " & WG(45) & " bestaat niet (meer)." & Environment.NewLine & "U kunt via Werkgever, tab Export een nieuwe directory opgeven.",
                                "Export VPmeld", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 1

            ' Cancel aborts the export. Yes opens frm_VPAard before writing, while No sets
            ' VPCodeAard to 1 directly.
            Q = MessageBox.Show("Wilt u deze melding VPmeld/Plato gelijk klaarzetten voor verzenden?", "Export", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            If Q = Windows.Forms.DialogResult.Cancel Then Exit Sub

            If Q = Windows.Forms.DialogResult.Yes Then
                Aandnot = True
                Dim AardDialog As New frm_VPAard
                AardDialog.ShowDialog()
            ElseIf Q = Windows.Forms.DialogResult.No Then
                Aandnot = False
                VPCodeAard = 1
            End If

            ' The first argument is True here and False in cmd_VpmExport_Click. The second passes
            ' the user's Yes or No choice.
            VPMeldSchrijven(True, Aandnot)
            MessageBox.Show("De Melding Sociale verzekering van deze werknemer is klaargezet voor" & "VPmeld/Plato",
                            "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VpmMsvExport_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_VpmExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_VpmExport.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' This handler uses the same directory check as the notification export, but writes
            ' with both flags False and asks no questions.
            If (Val(WG(44)) = 3 Or Val(WG(44)) = 1) And Not Directory.Exists(WG(45)) Then
                MessageBox.Show("De opgegeven directory " & WG(45) & " bestaat niet (meer)." & Environment.NewLine & "U kunt via Werkgever, tab Export een nieuwe directory opgeven.",
                                "Export VPmeld", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            VPMeldSchrijven(False, False)
            MessageBox.Show("Deze werknemer is klaargezet voor VPmeld/Plato", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VpmExport_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the wait cursor and disables the main action buttons, including btnLBverklaring.
    ''' </summary>
    Private Sub KnoppenUit()
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Cumulatieven.Enabled = False
            cmd_StamKaart.Enabled = False
            cmd_TweedeContract.Enabled = False
            cmd_MsvPrint.Enabled = False
            cmd_Edm.Enabled = False
            btnLBverklaring.Enabled = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenUit"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Disables a wider set than KnoppenUit, including navigation, pay code and roster buttons. It
    ''' neither changes the cursor nor touches btnLBverklaring.
    ''' </summary>
    Private Sub KnoppenUitExtra()
        Try
            Fase = 0
            ErBnaam = ""
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Cumulatieven.Enabled = False
            cmd_StamKaart.Enabled = False
            cmd_TweedeContract.Enabled = False
            cmd_MsvPrint.Enabled = False
            cmd_Edm.Enabled = False
            Cmd_Vorige.Enabled = False
            Cmd_Volgende.Enabled = False
            cmd_LoonCodeToevoegen.Enabled = False
            cmd_LoonCodeVerwijderen.Enabled = False
            cmd_LoonCodeWijzigen.Enabled = False
            cmd_Rooster.Enabled = False
            cmd_VastLoon.Enabled = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenUitExtra"
            ErPres()
        End Try
    End Sub

End Class
