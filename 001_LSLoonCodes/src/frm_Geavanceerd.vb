Imports System.Windows.Forms
Imports LogiSal.GeneralFunctions

''' <summary>
''' Dialog that edits the settings string LK4(currentLoonCode - 100) in place. Load decodes single
''' characters of that string into a type list, ten basis checkboxes, option checkboxes and one
''' three-way radio group; OK encodes them back into the same positions. The index is the wage code
''' minus 100, so code 123 edits LK4(23). Apart from the write GetSoortKeuze can make while loading,
''' the string changes only when OK is pressed. Closing the window any other way leaves it as it
''' was.
''' </summary>
Public Class frm_Geavanceerd
    ''' <summary>
    ''' Set by the caller before the form is shown. It is read only in Load, for the window title;
    ''' an unset value adds nothing to the title.
    ''' </summary>
    Public loonCodeOmschrijving As String

    ''' <summary>
    ''' The designer sets KeyPreview, so keys pressed in any child control reach this handler first,
    ''' and Enter acts as Tab across the whole dialog.
    ''' </summary>
    Private Sub frm_Geavanceerd_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Resets the shared error-tracking globals that the Catch block's ErPres call works
            ' with. Every routine in this form starts the same way.
            Fase = 0 : ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Queues a Tab keystroke, which moves focus to the next control in tab order. The
                ' Enter key gets no other handling here.
                SendKeys.Send("{TAB}")
                Exit Sub
            End If

            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 open the same help page for this dialog, with this form as the owner.
                Help.ShowHelp(Me, "https://helpdesk.example/html/helpdesk/Looncode_Geavanceerd.htm")
                Exit Sub
            End If

        Catch ex As Exception
            ' Exceptions are not rethrown: ErModule names the routine and ErPres handles the
            ' report, so the dialog stays open.
            ErModule = "LoonCodes-frm_Geavanceerd-frm_Geavanceerd_KeyDown" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills every control from the current settings string. The Set routines each catch their own
    ''' errors, so a failure in one does not stop the ones after it.
    ''' </summary>
    Private Sub frm_Geavanceerd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 0 : ErBnaam = ""

            ' While throughCode is True, the CheckedChanged handlers do not set gegevensGewijzigd,
            ' so the boxes ticked below are not counted as user edits.
            throughCode = True
            ' Builds the caption from the wage code number and the description that the caller put
            ' in loonCodeOmschrijving.
            Me.Text = "Geavanceerde instellingen van " & currentLoonCode & " " & loonCodeOmschrijving & "."
            lbl_FormTitle.Text = "Bekijk eerst de instelling van standaard meegeleverde looncodes." & Environment.NewLine &
                                "In de middelste kolom bepaalt u of deze looncode meegeteld wordt in de verschillende grondslagen." & Environment.NewLine &
                                "Rechts bepaalt u bijvoorbeeld of deze looncode meegeteld wordt in de kostprijs. " & Environment.NewLine &
                                "Maar rechts vindt u ook of dit bijzonder loon is of dus tabelloon." & Environment.NewLine &
                                "Voor alle instelling draagt u zelf verantwoordelijkheid. Raadpleeg in geval van twijfel de helpdesk."

            ' The list must be filled before SetGrondslagen assigns SelectedIndex. On an empty
            ' list that assignment is out of range and ends in SetGrondslagen's Catch.
            SetTyperingen()
            SetGrondslagen()
            SetKostPrijsBijzonderLoon()
            ' Runs after SetGrondslagen and sets grp_SoortUren.Visible again, so its rule decides
            ' whether the group shows. SetDagVergoeding runs after it and may pick a different
            ' radio button when index 29 holds D, Z or R.
            SetGroupSoortUren()
            SetOrt()
            SetSalarySplit()
            SetDagVergoeding()
            SetBankSparen()
            SetWkr()
            SetTSF()
            SetVakbon()
            ' From here on, checkbox changes come from the user and mark the data as changed.
            throughCode = False

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-frm_Geavanceerd_Load" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes all choices into LK4 and then closes. GegevensToArray handles its own exceptions, so
    ''' Close runs in every case.
    ''' </summary>
    Private Sub cmd_OK_Click(sender As Object, e As EventArgs) Handles cmd_OK.Click
        Try

            Fase = 0 : ErBnaam = ""

            GegevensToArray()

            Me.Close()

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-cmd_OK_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the settings string into a type number; SetGrondslagen adds one to it to get the list
    ''' index. A result of -1 means no test matched and selects "Geen". The tests run in a fixed
    ''' priority, so when several positions are set the first match wins: "T" at index 27, then "3"
    ''' at index 25, the other letters at 27, "2" at 25, then the J flags at 23, 24, 21 and on down
    ''' to 10. Example: J at index 11 and nothing higher in that order returns 1, which selects
    ''' "Bruto loon per uur".
    ''' </summary>
    Private Function GetSoortKeuze() As Integer
        ' Dit is een goede plaats om na te tekenen als it een belangrijke wijziging is, 
        ' voor gebruikers die uitsluitend bij gewone uren meetellen wordt SoortUurCode = "K"
        ' Dit wordt inmiddels niet meer voor de gecertificeerde versie gebruikt.
        Try

            Fase = 0 : ErBnaam = ""

            ' When index 18 holds "K", the stored string is rewritten with "K" at index 28 before
            ' 15 is returned, so reading the type can change LK4.
            If LK4(currentLoonCode - 100).Substring(18, 1) = "K" Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 28) & "K" & LK4(currentLoonCode - 100).Substring(29)
                Return 15
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "T" Then
                Return 21
            End If

            ' Index 25 holds "3" after list entry 21 was saved, and "2" after entry 14.
            If LK4(currentLoonCode - 100).Substring(25, 1) = "3" Then
                Return 20
            End If

            ' Each letter at index 27 matches the letter that GegevensToArray writes for list
            ' entries 15 to 20 and 22, shifted down by one. For example, "V" gives 19, which
            ' selects entry 20.
            If LK4(currentLoonCode - 100).Substring(27, 1) = "V" Then
                Return 19
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "W" Then
                Return 18
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "C" Then
                Return 17
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "E" Then
                Return 16
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "A" Then
                Return 15
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "K" Then
                Return 14
            End If

            If LK4(currentLoonCode - 100).Substring(25, 1) = "2" Then
                Return 13 '  soortTyperingCode
            End If

            ' Index 23 is written by list entry 13 and index 24 by entry 12, which is why these
            ' two tests return 12 and 11.
            If LK4(currentLoonCode - 100).Substring(23, 1) = "J" Then
                Return 12 '23 = Netto bankrekening noodzakelijk code
            End If

            If LK4(currentLoonCode - 100).Substring(24, 1) = "J" Then
                Return 11
            End If

            If LK4(currentLoonCode - 100).Substring(21, 1) = "J" Then
                Return 10
            End If

            If LK4(currentLoonCode - 100).Substring(20, 1) = "J" Then
                Return 9
            End If

            If LK4(currentLoonCode - 100).Substring(19, 1) = "J" Then
                Return 8
            End If

            If LK4(currentLoonCode - 100).Substring(18, 1) = "J" Then
                Return 7
            End If

            If LK4(currentLoonCode - 100).Substring(16, 1) = "J" Then
                Return 6
            End If

            If LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                Return 5
            End If

            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Then
                Return 4
            End If

            If LK4(currentLoonCode - 100).Substring(13, 1) = "J" Then
                Return 3
            End If

            If LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then
                Return 2
            End If

            If LK4(currentLoonCode - 100).Substring(11, 1) = "J" Then
                Return 1 '11 = Soort Uren
            End If

            If LK4(currentLoonCode - 100).Substring(10, 1) = "J" Then
                Return 0 '10 = Soort Loon
            End If

            If LK4(currentLoonCode - 100).Substring(27, 1) = "T" Then
                Return 21
            End If

            ' No position matched, so SetGrondslagen selects entry 0, "Geen".
            Return -1

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-cmd_OK_Click" : ErPres()
            ' A failure also gives -1, so the list falls back to "Geen" rather than keeping a
            ' stale selection.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Chooses what the radio group means. Hour types (J at index 11, 13, 14 or 15) show three
    ''' "Soort uur" choices. Wage types (J at 10 or 12) show two "Soort loon" choices. All other
    ''' codes keep the designer's "Dagvergoeding" captions, and SetDagVergoeding picks the button.
    ''' The captions chosen here must match the branches at the end of GegevensToArray that read the
    ''' buttons back.
    ''' </summary>
    Private Sub SetGroupSoortUren()
        Try
            Fase = 0 : ErBnaam = ""

            ' First visibility rule: the group shows when none of indices 11, 13, 14, 15 or 25 is
            ' J. The branches below show it again for hour and wage types.
            If LK4(currentLoonCode - 100).Substring(11, 1) <> "J" And LK4(currentLoonCode - 100).Substring(13, 1) <> "J" And LK4(currentLoonCode - 100).Substring(14, 1) <> "J" And LK4(currentLoonCode - 100).Substring(15, 1) <> "J" And LK4(currentLoonCode - 100).Substring(25, 1) <> "J" Then
                grp_SoortUren.Visible = True
            Else
                grp_SoortUren.Visible = False
            End If

            If LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(15, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(11, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(13, 1) = "J" Then

                grp_SoortUren.Text = "Soort uur"
                rdb_SoortUren1.Text = "Meetellen bij gewone uren"
                rdb_SoortUren2.Text = "Meetellen bij overuren"
                rdb_SoortUren3.Text = "Nergens bij meetellen"
                grp_SoortUren.Visible = True
                ' Index 29 holds "1", "2" or "3" for hour types. Any other character, including a
                ' leftover D, Z or R, selects the first button.
                If LK4(currentLoonCode - 100).Substring(29, 1) = "1" Then
                    rdb_SoortUren1.Checked = True
                ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "2" Then
                    rdb_SoortUren2.Checked = True
                ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "3" Then
                    rdb_SoortUren3.Checked = True
                Else
                    rdb_SoortUren1.Checked = True
                End If

                ' The sector "003" checkbox appears only for hour types. It is ticked when index
                ' 27 holds "S". In all other cases it stays hidden and keeps its unchecked
                ' default, so OK does not write "S".
                If SectorID = "003" Then 'Cordares
                    If LK4(currentLoonCode - 100).Substring(27, 1) = "S" Then
                        chk_Cordares.Checked = True
                    Else
                        chk_Cordares.Checked = False
                    End If

                    chk_Cordares.Visible = True
                End If
                ' Stops here so the wage-type branch below cannot replace the hour-type captions.
                Exit Sub
            End If

            If LK4(currentLoonCode - 100).Substring(10, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then

                grp_SoortUren.Text = "Soort loon t.a.v. gewerkte uren"
                rdb_SoortUren1.Text = "Normaal loon voor gewerkte tijd"
                rdb_SoortUren3.Text = "Niet tellen bij uren (bijv. toeslagloon)"
                ' Wage types store only "3" or "1" at index 29. Any other value selects the first
                ' button.
                If LK4(currentLoonCode - 100).Substring(29, 1) = "3" Then
                    rdb_SoortUren3.Checked = True
                Else
                    rdb_SoortUren1.Checked = True
                End If

                ' Only two choices remain. On OK the third button writes "3" and every other state
                ' writes "1".
                rdb_SoortUren2.Visible = False
                grp_SoortUren.Visible = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetGroupSoortUren" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The ORT checkbox is used by three sector IDs only. In any other sector it is hidden but
    ''' keeps its unchecked default, so OK writes "N" at index 22.
    ''' </summary>
    Private Sub SetOrt()
        Try
            Fase = 0 : ErBnaam = ""
            If SectorID = "009" Then
                ' Only the caption changes for sector "009". That sector is also in the visibility
                ' list below.
                chk_ORT.Text = "Grafisch ploegentoeslag"
            End If

            If ((SectorID = "035") Or (SectorID = "054") Or (SectorID = "009")) Then
                chk_ORT.Visible = True
                ' Index 22 is "T" when set. GegevensToArray writes "T" or "N" there on every save.
                If LK4(currentLoonCode - 100).Substring(22, 1) = "T" Then
                    chk_ORT.Checked = True
                Else
                    chk_ORT.Checked = False
                End If
            Else
                chk_ORT.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetOrt" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Ticks Salary Split when index 27 holds "Y". That single character is shared with the type
    ''' letters and several other options, so at most one of them survives a save.
    ''' </summary>
    Private Sub SetSalarySplit()
        Try
            Fase = 0 : ErBnaam = ""

            If LK4(currentLoonCode - 100).Substring(27, 1) = "Y" Then
                Me.chk_SalarySplit.Checked = True
            Else
                Me.chk_SalarySplit.Checked = False
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetSalarySplit" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads back the letters that GegevensToArray writes at index 29 when the code is neither an
    ''' hour type nor a wage type: D selects the second button, Z the third, R the first. A digit
    ''' leaves the choice made by SetGroupSoortUren as it is.
    ''' </summary>
    Private Sub SetDagVergoeding()
        Try
            Fase = 0 : ErBnaam = ""
            If LK4(currentLoonCode - 100).Substring(29, 1) = "D" Then
                rdb_SoortUren2.Checked = True
            ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "Z" Then
                rdb_SoortUren3.Checked = True
            ElseIf LK4(currentLoonCode - 100).Substring(29, 1) = "R" Then
                rdb_SoortUren1.Checked = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetDagVergoeding" : ErPres()
        End Try
    End Sub

    Private Sub SetVakbon()
        Try
            ' SetVakbon and SetTSF use the same sector list. Their flags share index 27, as "V"
            ' and "F".
            If SectorID = "012" Or SectorID = "003" Or SectorID = "006" Or SectorID = "056" Or
                SectorID = "057" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Then
                chkVakbon.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "V" Then
                    chkVakbon.Checked = True
                Else
                    chkVakbon.Checked = False
                End If
            Else
                ' A hidden box is also unchecked, because GegevensToArray writes "V" whenever the
                ' box is checked, without looking at visibility.
                chkVakbon.Visible = False
                chkVakbon.Checked = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetVakBon" : ErPres()
        End Try
    End Sub

    Private Sub SetTSF()
        Try
            If SectorID = "012" Or SectorID = "003" Or SectorID = "006" Or SectorID = "056" Or
                SectorID = "057" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Then
                chkTSF.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "F" Then
                    chkTSF.Checked = True
                Else
                    chkTSF.Checked = False
                End If
            Else
                ' Same as in SetVakbon: unchecking the hidden box keeps "F" from being written on
                ' save.
                chkTSF.Visible = False
                chkTSF.Checked = False
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetTSF" : ErPres()
        End Try
    End Sub

    Private Sub SetBankSparen()
        Try
            Fase = 0 : ErBnaam = ""
            ' Banksparen applies only when index 23 or 24 is J, that is, list entries 13 or 12.
            ' The flag is "B" at index 27.
            If LK4(currentLoonCode - 100).Substring(23, 1) = "J" Or LK4(currentLoonCode - 100).Substring(24, 1) = "J" Then
                If LK4(currentLoonCode - 100).Substring(27, 1) = "B" Then
                    chk_BankSparen.Checked = True
                Else
                    chk_BankSparen.Checked = False
                End If
                chk_BankSparen.Visible = True
            Else
                ' Hidden and unchecked here. GegevensToArray also writes "B" only while the box is
                ' visible.
                chk_BankSparen.Checked = False
                chk_BankSparen.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetBankSparen" : ErPres()
        End Try
    End Sub

    Private Sub SetWkr()
        Try
            Fase = 0 : ErBnaam = ""
            Dim magWkr As Boolean = False
            ' Visibility depends on the LK3 entry for the same wage code. Only the six listed
            ' string values show the box.
            Select Case LK3(currentLoonCode - 100)
                Case "12"
                    magWkr = True
                Case "13"
                    magWkr = True
                Case "17"
                    magWkr = True
                Case "18"
                    magWkr = True
                Case "20"
                    magWkr = True
                Case "21"
                    magWkr = True
            End Select
            If magWkr Then
                chk_Wkr.Visible = True
                If LK4(currentLoonCode - 100).Substring(27, 1) = "R" Then
                    chk_Wkr.Checked = True
                Else
                    chk_Wkr.Checked = False
                End If
            Else
                ' The check state is left as it is when the box is hidden. GegevensToArray writes
                ' "R" only for a visible box, so a hidden tick has no effect.
                chk_Wkr.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetWkr" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The order of these entries is a contract: list index n stands for GetSoortKeuze result n - 1
    ''' and for the position that GegevensToArray writes when SelectedIndex is n. Adding or
    ''' reordering an entry means changing all three places together. Index 0, "Geen", writes no
    ''' type flag.
    ''' </summary>
    Private Sub SetTyperingen()
        Try
            Fase = 0 : ErBnaam = ""
            lst_Typeringen.Items.Add("Geen")
            lst_Typeringen.Items.Add("Bruto loon p periode")
            lst_Typeringen.Items.Add("Bruto loon per uur")
            lst_Typeringen.Items.Add("Netto loon p periode")
            lst_Typeringen.Items.Add("Netto loon p uur")
            lst_Typeringen.Items.Add("Bruto overuren")
            lst_Typeringen.Items.Add("Netto overuren")
            lst_Typeringen.Items.Add("Vakantiegeld")
            lst_Typeringen.Items.Add("Alg. onkostenvergoeding")
            lst_Typeringen.Items.Add("Huiswerk reiskosten")
            lst_Typeringen.Items.Add("Pre/vroegpensioen uitkering")
            lst_Typeringen.Items.Add("Levenslooppremie")
            lst_Typeringen.Items.Add("Handmatige inhouding")
            lst_Typeringen.Items.Add("Wg-deel ve premie")
            lst_Typeringen.Items.Add("Netto 3e bankrek.")
            lst_Typeringen.Items.Add("Kinderopvang vergoeding")
            lst_Typeringen.Items.Add("Bijtelling Auto vd zaak")
            lst_Typeringen.Items.Add("Eigen bijdrage AutoZaak")
            lst_Typeringen.Items.Add("13e maand conform cao")
            lst_Typeringen.Items.Add("Loon natura")
            lst_Typeringen.Items.Add("Aanvulling op uitkering")
            lst_Typeringen.Items.Add("Voorschot")
            lst_Typeringen.Items.Add("Tegenboeking Resv.Soc.L.Vakgeld")
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetTyperingen" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Takes captions from Grondslagen(1) to Grondslagen(10) and check states from indices 0 to 9
    ''' of the settings string. Each character is converted to an integer, and any nonzero value
    ''' ticks the box. Example: "1010000000" at the start ticks bases 1 and 3.
    ''' </summary>
    Private Sub SetGrondslagen()
        Try
            Fase = 0 : ErBnaam = ""
            chk_Grondslag1.Text = Grondslagen(1)
            chk_Grondslag1.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(0, 1)), Boolean)
            chk_Grondslag2.Text = Grondslagen(2)
            chk_Grondslag2.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(1, 1)), Boolean)
            chk_Grondslag3.Text = Grondslagen(3)
            chk_Grondslag3.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(2, 1)), Boolean)
            chk_Grondslag4.Text = Grondslagen(4)
            chk_Grondslag4.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(3, 1)), Boolean)
            chk_Grondslag5.Text = Grondslagen(5)
            chk_Grondslag5.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(4, 1)), Boolean)
            chk_Grondslag6.Text = Grondslagen(6)
            chk_Grondslag6.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(5, 1)), Boolean)
            chk_Grondslag7.Text = Grondslagen(7)
            chk_Grondslag7.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(6, 1)), Boolean)
            chk_Grondslag8.Text = Grondslagen(8)
            chk_Grondslag8.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(7, 1)), Boolean)
            chk_Grondslag9.Text = Grondslagen(9)
            chk_Grondslag9.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(8, 1)), Boolean)
            chk_Grondslag10.Text = Grondslagen(10)
            chk_Grondslag10.Checked = CType(ConvertToInt32(LK4(currentLoonCode - 100).Substring(9, 1)), Boolean)

            ' GetSoortKeuze also sets which list entry is selected, two lines below.
            Dim soortCode As Integer = GetSoortKeuze()
            'Meer nog wellich... is er ooit uit onderzocht. Geen idee. [2011.07.29]
            If ((soortCode <> 1) And (soortCode <> 3) And (soortCode <> 4) And (soortCode <> 5) And (soortCode <> 13)) Then
                grp_SoortUren.Visible = True
            Else
                grp_SoortUren.Visible = False
            End If

            ' Shifts by one for "Geen": -1 becomes 0, and 21 ("T" at index 27) becomes 22.
            lst_Typeringen.SelectedIndex = (soortCode + 1)
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetGrondslagen" : ErPres()
        End Try
    End Sub

    Private Sub SetKostPrijsBijzonderLoon()
        Try
            Fase = 0 : ErBnaam = ""
            ' Kostprijs is J or N at index 17; bijzonder loon is "1" or "0" at index 30. Any other
            ' character leaves the box unchecked.
            chk_KostPrijs.Checked = LK4(currentLoonCode - 100).Substring(17, 1) = "J"
            chk_BijzonderLoon.Checked = LK4(currentLoonCode - 100).Substring(30, 1) = "1"
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-SetKostPrijsBijzonderLoon" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the settings string step by step. Each step keeps the characters before and after a
    ''' fixed index and replaces the ones in between, so the length never changes. The string must
    ''' be at least 31 characters for the slices at index 30 to work. The order matters: type flags
    ''' are cleared, then the chosen type is set, then the options are written, so later writes to
    ''' shared positions win.
    ''' </summary>
    Private Sub GegevensToArray()
        Try
            Fase = 0 : ErBnaam = ""
            'Er wordt gecheckt en vervolgen de wijzigingen eventueel weggeschreven

            Dim temp As String = If(chk_Grondslag1.Checked, "1", "0") & _
                                  If(chk_Grondslag2.Checked, 1, 0) & _
                                  If(chk_Grondslag3.Checked, 1, 0) & _
                                  If(chk_Grondslag4.Checked, 1, 0) & _
                                  If(chk_Grondslag5.Checked, 1, 0) & _
                                  If(chk_Grondslag6.Checked, 1, 0) & _
                                  If(chk_Grondslag7.Checked, 1, 0) & _
                                  If(chk_Grondslag8.Checked, 1, 0) & _
                                  If(chk_Grondslag9.Checked, 1, 0) & _
                                  If(chk_Grondslag10.Checked, 1, 0)

            ' Replaces indices 0 to 9 with one "1" or "0" per basis. Example: only bases 1 and 2
            ' ticked gives "1100000000", followed by the old characters from index 10 on.
            LK4(currentLoonCode - 100) = temp & LK4(currentLoonCode - 100).Substring(10)

            '       11 t/m 20                   = Toevoegen/wegstrepen looncode
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "N" & LK4(currentLoonCode - 100).Substring(28)  ' Strepen
            ' Clears indices 10 to 16. The next steps clear 18 to 21 and 23 to 24, and put a "2" or
            ' "3" at 25 back to the templates' "R". Index 17 (kostprijs) and index 22 (ORT) are
            ' skipped because they are written separately below.
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 10) & "NNNNNNN" & LK4(currentLoonCode - 100).Substring(17) ' Soortloon tm Sv-code
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 18) & "NNNN" & LK4(currentLoonCode - 100).Substring(22)      ' Netto Bankrek verplicht t/m Nihil
            LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 23) & "NN" & LK4(currentLoonCode - 100).Substring(25)
            If LK4(currentLoonCode - 100).Substring(25, 1) = "2" Or LK4(currentLoonCode - 100).Substring(25, 1) = "3" Then LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "R" & LK4(currentLoonCode - 100).Substring(26)

            ' Sets exactly one type marker. Entries 1 to 7 write J at indices 10 to 16, entries 8
            ' to 11 at 18 to 21, entry 12 at 24 and entry 13 at 23. Entry 14 writes "2" and entry
            ' 21 writes "3" at index 25, and the remaining entries write letters at 27. "Geen" or
            ' no selection writes nothing, so the cleared positions stay N.
            If lst_Typeringen.SelectedIndex = 1 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 10) & "J" & LK4(currentLoonCode - 100).Substring(11)
            ElseIf lst_Typeringen.SelectedIndex = 2 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 11) & "J" & LK4(currentLoonCode - 100).Substring(12)
            ElseIf lst_Typeringen.SelectedIndex = 3 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 12) & "J" & LK4(currentLoonCode - 100).Substring(13)
            ElseIf lst_Typeringen.SelectedIndex = 4 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 13) & "J" & LK4(currentLoonCode - 100).Substring(14)
            ElseIf lst_Typeringen.SelectedIndex = 5 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 14) & "J" & LK4(currentLoonCode - 100).Substring(15)
            ElseIf lst_Typeringen.SelectedIndex = 6 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 15) & "J" & LK4(currentLoonCode - 100).Substring(16)
            ElseIf lst_Typeringen.SelectedIndex = 7 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 16) & "J" & LK4(currentLoonCode - 100).Substring(17)
            ElseIf lst_Typeringen.SelectedIndex = 8 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 18) & "J" & LK4(currentLoonCode - 100).Substring(19)
            ElseIf lst_Typeringen.SelectedIndex = 9 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 19) & "J" & LK4(currentLoonCode - 100).Substring(20)
            ElseIf lst_Typeringen.SelectedIndex = 10 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 20) & "J" & LK4(currentLoonCode - 100).Substring(21)
            ElseIf lst_Typeringen.SelectedIndex = 11 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 21) & "J" & LK4(currentLoonCode - 100).Substring(22)
            ElseIf lst_Typeringen.SelectedIndex = 12 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 24) & "J" & LK4(currentLoonCode - 100).Substring(25)
            ElseIf lst_Typeringen.SelectedIndex = 13 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 23) & "J" & LK4(currentLoonCode - 100).Substring(24)
            ElseIf lst_Typeringen.SelectedIndex = 14 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "2" & LK4(currentLoonCode - 100).Substring(26)
            ElseIf lst_Typeringen.SelectedIndex = 15 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "K" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 16 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "A" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 17 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "E" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 18 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "C" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 19 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "W" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 20 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "V" & LK4(currentLoonCode - 100).Substring(28)
            ElseIf lst_Typeringen.SelectedIndex = 21 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 25) & "3" & LK4(currentLoonCode - 100).Substring(26)
            ElseIf lst_Typeringen.SelectedIndex = 22 Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "T" & LK4(currentLoonCode - 100).Substring(28)
            End If

            ' Always written, so unticking kostprijs stores N even if the code had J before.
            If chk_KostPrijs.Checked = True Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 17) & "J" & LK4(currentLoonCode - 100).Substring(18)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 17) & "N" & LK4(currentLoonCode - 100).Substring(18)
            End If

            If chk_BijzonderLoon.Checked = True Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 30) & "1" & LK4(currentLoonCode - 100).Substring(31)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 30) & "0" & LK4(currentLoonCode - 100).Substring(31)
            End If

            'Room 31 bestaat uit soort uur
            If LK4(currentLoonCode - 100).Substring(11, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(13, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(14, 1) = "J" Or _
               LK4(currentLoonCode - 100).Substring(15, 1) = "J" Then
                ' This decision reads the type flags just written, so it follows the newly chosen
                ' type, not the one loaded. Example: entry 5, "Bruto overuren", puts J at index
                ' 14, and the second button then stores "2" at index 29.
                If rdb_SoortUren1.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "1" & LK4(currentLoonCode - 100).Substring(30)
                ElseIf rdb_SoortUren2.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "2" & LK4(currentLoonCode - 100).Substring(30)
                Else
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "3" & LK4(currentLoonCode - 100).Substring(30)
                End If
            ElseIf LK4(currentLoonCode - 100).Substring(10, 1) = "J" _
                    Or LK4(currentLoonCode - 100).Substring(12, 1) = "J" Then
                ' Wage types store only "3" (do not count in hours) or "1".
                If rdb_SoortUren3.Checked Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "3" & LK4(currentLoonCode - 100).Substring(30)
                Else
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "1" & LK4(currentLoonCode - 100).Substring(30)
                End If
            ElseIf rdb_SoortUren2.Checked Then
                ' Neither an hour type nor a wage type: the letters D, Z and R here are what
                ' SetDagVergoeding reads back.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "D" & LK4(currentLoonCode - 100).Substring(30)
            ElseIf rdb_SoortUren3.Checked Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "Z" & LK4(currentLoonCode - 100).Substring(30)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 29) & "R" & LK4(currentLoonCode - 100).Substring(30)
            End If

            'om te verzekeren dat de goede soortterm wordt terug gevoerd.

            If chk_Cordares.Checked = True Then
                ' Index 27 holds a single character. From here on each ticked option overwrites
                ' the one before, in this order: type letter, S, Y, B, R, F, V. For example, with
                ' both Salary Split and Tijdspaarfonds ticked, "F" is stored.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "S" & LK4(currentLoonCode - 100).Substring(28)
            End If

            'Room 27 bestaat uit LoonCode speciaal voor Salary Split

            If chk_SalarySplit.Checked = True Then
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "Y" & LK4(currentLoonCode - 100).Substring(28)
            End If

            'Room 22 bestaat uit ort
            If chk_ORT.Checked Then
                ' ORT is written on every save, as "T" or "N", whether or not the box is visible.
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 22) & "T" & LK4(currentLoonCode - 100).Substring(23)
            Else
                LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 22) & "N" & LK4(currentLoonCode - 100).Substring(23)
            End If

            'Room 27 bestaat uit BankSparen
            If chk_BankSparen.Visible = True Then
                If chk_BankSparen.Checked = True Then
                    ' The visibility test matters because SetBankSparen shows the box only for
                    ' list entries 12 and 13.
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "B" & LK4(currentLoonCode - 100).Substring(28)
                End If
            End If

            'Room 27 bestaat uit Wkr
            If chk_Wkr.Visible = True Then
                If chk_Wkr.Checked = True Then
                    LK4(currentLoonCode - 100) = LK4(currentLoonCode - 100).Substring(0, 27) & "R" & LK4(currentLoonCode - 100).Substring(28)
                End If
            End If

            'Room 27 bestaat uit Tijdspaarfonds
            If chkTSF.Checked = True Then
                ' Tijdspaarfonds and Vakbon are the last two writers to this flag, so Vakbon wins
                ' when both are ticked.
                LK4(currentLoonCode - 100) = VervangDeelString(LK4(currentLoonCode - 100), 28, "F")
            End If

            'Room 27 bestaat uit Vakbon
            If chkVakbon.Checked = True Then
                LK4(currentLoonCode - 100) = VervangDeelString(LK4(currentLoonCode - 100), 28, "V")
            End If

            Fase = 99

        Catch ex As Exception

            ErModule = "LoonCodes-frm_Geavanceerd-GegevensToArray" : ErPres()
        End Try

        Exit Sub
    End Sub

    Private Sub lst_Typeringen_Click(sender As Object, e As EventArgs) Handles lst_Typeringen.Click
        Try

            Fase = 0 : ErBnaam = ""

            ' Marks what follows as a programmatic change for any handler that tests throughCode.
            ' It is reset before gegevensGewijzigd is set.
            throughCode = True

            ' Wage code 100 maps to LK4(0). Answering No puts the selection back on "Geen" and
            ' leaves gegevensGewijzigd unchanged.
            If currentLoonCode = 100 Then
                If MessageBox.Show("U wijzigt looncode 100! Wilt u doorgaan?", "SelnoDor", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    lst_Typeringen.SelectedIndex = 0
                    throughCode = False
                    Exit Sub
                End If
            End If

            ' Entry 7, "Vakantiegeld", only shows a warning about kostprijs. Nothing in the
            ' settings changes here.
            If lst_Typeringen.SelectedIndex = 7 Then
                MessageBox.Show("De vakantiegeld uitkering behoort niet tot de kostprijs als de reservering vakantiegeld daartoe wel behoort." &
                                Environment.NewLine &
                                "Kies bewust of dit vakantiegeld wel of niet tot de kostprijs behoort.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf lst_Typeringen.SelectedIndex = 12 Or lst_Typeringen.SelectedIndex = 13 Then
                ' The shared koppeling value is derived from LK7 by subtracting 900 and is clamped
                ' at zero before the dialog opens. Examples: "905" gives 5; "042" gives -858,
                ' which becomes 0.
                koppeling = (ConvertToInt32(LK7(currentLoonCode - 100)) - 900)
                If koppeling < 0 Then
                    koppeling = 0
                End If

                Dim frmKoppeling = New frm_Koppeling
                frmKoppeling.StartPosition = FormStartPosition.Manual
                ' Manual placement opens the dialog 100 pixels right of and 75 pixels below this
                ' form's top-left corner. ShowDialog then blocks until it closes.
                frmKoppeling.Location = New Point(Me.Location.X + 100, Me.Location.Y + 75)
                frmKoppeling.ShowDialog()
            ElseIf Val(LK7(currentLoonCode - 100)) >= 900 Then
                LK7(currentLoonCode - 100) = "000"
            End If

            throughCode = False

            ' Set on every click, even when the same entry is clicked again.
            gegevensGewijzigd = True

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-lst_Typeringen_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the ones after it only mark the data as changed when the user, not Load,
    ''' changed a control. None of them write to LK4; that happens only in GegevensToArray on OK.
    ''' </summary>
    Private Sub chk_Grondslag1_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag1.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag1_CheckedChanged" : ErPres()
        End Try

    End Sub

    Private Sub chk_Grondslag2_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag2.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag2_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag3_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag3.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag3_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag4_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag4.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag4_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag5_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag5.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag5_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag6_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag6.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag6_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag7_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag7.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag7_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag8_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag8.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag8_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag9_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag9.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag9_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Grondslag10_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Grondslag10.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Grondslag10_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only the flag is raised here. Index 17 gets its J or N when the dialog is confirmed.
    ''' </summary>
    Private Sub chk_KostPrijs_CheckedChanged(sender As Object, e As EventArgs) Handles chk_KostPrijs.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_KostPrijs_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_BijzonderLoon_CheckedChanged(sender As Object, e As EventArgs) Handles chk_BijzonderLoon.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_BijzonderLoon_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_ORT_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ORT.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_ORT_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_SalarySplit_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SalarySplit.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_SalarySplit_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The box is visible only in sector "003" for hour types, so in practice only the user can
    ''' raise this event there.
    ''' </summary>
    Private Sub chk_Cordares_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Cordares.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Cordares_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_BankSparen_CheckedChanged(sender As Object, e As EventArgs) Handles chk_BankSparen.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_BankSparen_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chk_Wkr_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Wkr.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chk_Wkr_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A radio button raises CheckedChanged both when it loses and when it gains the check, so one
    ''' click runs two of these three handlers. Both set the same flag.
    ''' </summary>
    Private Sub rdb_SoortUren1_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_SoortUren1.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren1_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_SoortUren2_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_SoortUren2.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren2_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_SoortUren3_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_SoortUren3.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-rdb_SoortUren3_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A tick here is only stored as "V" at index 27 if no later step overwrites it. Vakbon is the
    ''' last writer, so it always survives.
    ''' </summary>
    Private Sub chkVakbon_CheckedChanged(sender As Object, e As EventArgs) Handles chkVakbon.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chkVakbon_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub chkTSF_CheckedChanged(sender As Object, e As EventArgs) Handles chkTSF.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""
            If Not throughCode Then
                gegevensGewijzigd = True
            End If
        Catch ex As Exception
            ErModule = "LoonCodes-frm_Geavanceerd-chkTSF_CheckedChanged" : ErPres()
        End Try
    End Sub

End Class
