Imports System.IO
Imports LogiSal.GeneralFunctions

''' <summary>
''' Each row of lvw_Slips belongs to the entry at the same index in listSlipsTeVerwijderen. cmd_Zoek
''' rebuilds both together, and cmd_Verwijderen reads the selection back by index, so the ListView
''' must not be sorted or edited on its own.
''' </summary>
Public Class frmKeuzePeriodeAfdeling

    '=============================================================
    'Prg.                   : SlipkillDN / DL
    'Date of original       : 05-08-2009                  Date of last mod. :   13-03-2018
    'Module                 : FrmKeuzePeriodeAfdeling
    ' 
    'Description            : Keuze van periode (verplicht) en afdeling              
    '=============================================================

    Dim listSlipsTeVerwijderen As New List(Of objSlipsTeVerwijderen)


    ''' <summary>
    ''' Einde sets quitingApplication to True and Terug sets it to False before closing, so this
    ''' handler only brings back the open form named frmEmpKies when the user steps back. If no open
    ''' form has that name, the lookup yields Nothing and the resulting exception is passed to
    ''' ErPres.
    ''' </summary>
    Private Sub frmKeuzePeriodeAfdeling_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            fase = 0
            ErBnaam = ""
            If Not SlipKillBas.quitingApplication Then
                Application.OpenForms.Item("FrmEmpKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_FormClosing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys are seen here before the focused control gets them. Enter
    ''' moves focus like Tab, F1 and F2 open the help page, and Ctrl+A selects every row. The Ctrl+A
    ''' test needs Control as the only modifier, so Ctrl+Shift+A does nothing here.
    ''' </summary>
    Private Sub frmKeuzePeriodeAfdeling_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.payrollhelp.example/html/helpdesk/Verwijderen_boekingen.htm")
            ElseIf e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
                SelectAll(lvw_Slips)
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The combo gets exactly 100 entries in the form "number space name", even when a name is
    ''' blank. For example, a blank Afd(7) gives "7 ". GetWerknemers takes everything before the
    ''' first space, so this format must be kept.
    ''' </summary>
    Private Sub frmKeuzePeriodeAfdeling_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            fase = 0
            ErBnaam = ""
            lbl_FormTitle.Text = "Verwijderen van boekingen." & Environment.NewLine & "U kunt een selectie maken op periode (verplicht) en eventueel op afdeling"
            lbl_Werkgever.Text = "Werkgever " & WgNr
            ' Afd is read only after LeesWgAfd has run.
            LeesWgAfd()
            For k As Integer = 1 To 100
                cbo_Afdeling.Items.Add(CStr(k) & " " & Afd(k))
            Next k
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_Load"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Order matters: the old results are cleared, the employee index is read, employees with a
    ''' slip file are collected, their bookings for the chosen period are appended, and the ListView
    ''' is rebuilt from that list. cmd_Verwijderen calls this again after deleting to refresh both.
    ''' </summary>
    Private Sub cmd_Zoek_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Zoek.Click
        Dim listWerknemers As New List(Of String)
        Try
            fase = 0
            ErBnaam = ""
            listSlipsTeVerwijderen.Clear()
            LeesEmpDex()
            GetWerknemers(listWerknemers)
            GetSlipsToVerwijder(listWerknemers)
            FillListSlips()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Zoek_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' quitingApplication is set before Close so that FormClosing does not try to show frmEmpKies
    ''' again after CloseForm has closed it.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            fase = 0
            ErBnaam = ""
            SlipKillBas.quitingApplication = True
            CloseForm("FrmEmpKies")
            Me.Close()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            fase = 0
            ErBnaam = ""
            SlipKillBas.quitingApplication = False
            Me.Close()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only employees whose slip file exists are collected, keyed by the first four characters of
    ''' their EmpDex entry. For employer 123 and employee 0042, the file checked is Pad &amp;
    ''' "123\123SL0042.dat". A DropDownList with nothing chosen has empty Text, so every employee
    ''' with a file is taken.
    ''' </summary>
    Private Sub GetWerknemers(ByRef listWerknemers As List(Of String))
        Dim afdeling, eigFilePath As String
        Try
            fase = 0
            ErBnaam = ""
            If Not cbo_Afdeling.Text = "" Then
                ' For "12 Verkoop" this gives "12". The match below is a plain string comparison
                ' against the trimmed Emp(17).
                afdeling = cbo_Afdeling.Text.Substring(0, cbo_Afdeling.Text.IndexOf(" ")).Trim
                For k As Integer = 1 To EmpLaatste
                    ' empNr is set before LeesEmpStam is called, and Emp(17) is read only after
                    ' that call.
                    empNr = EmpDex(k).Substring(0, 4)
                    LeesEmpStam()
                    eigFilePath = Pad & WgNr & "\" & WgNr & "SL" & EmpDex(k).Substring(0, 4) & ".dat"
                    If Emp(17).Trim = afdeling And File.Exists(eigFilePath) Then
                        listWerknemers.Add(EmpDex(k).Substring(0, 4))
                    End If
                Next k
            Else
                For l As Integer = 1 To EmpLaatste
                    eigFilePath = Pad & WgNr & "\" & WgNr & "SL" & EmpDex(l).Substring(0, 4) & ".dat"
                    If File.Exists(eigFilePath) Then
                        listWerknemers.Add(EmpDex(l).Substring(0, 4))
                    End If
                Next l
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - GetWerknemers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KiesSlip has no parameters and uses the shared empNr, so it must be set for each employee
    ''' before the call.
    ''' </summary>
    Private Sub GetSlipsToVerwijder(listWerknemers As List(Of String))
        Try
            fase = 0
            ErBnaam = ""
            For Each werknemerNummer As String In listWerknemers
                empNr = werknemerNummer
                KiesSlip()
            Next
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - GetSlipsToVerwijder"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Bookings are read from number 1 upward until one reports "LEEG" in SL(1, 1). Each booking
    ''' whose period equals the entered period is appended as a row. If SL(1, 2) is not numeric,
    ''' Integer.Parse throws, the scan of this employee stops, and the error goes to ErPres.
    ''' </summary>
    Private Sub KiesSlip()
        Dim nu, boekNummer As Integer
        Try
            fase = 0
            ErBnaam = ""
            BoeknEind = False
            LeesSlipFile(WgNr, empNr)
            Do Until BoeknEind
                boekNummer = boekNummer + 1
                LeesBoeking(boekNummer)
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                Else
                    ' The comparison is numeric, so a stored "05" and an entered 5 match.
                    nu = Integer.Parse(SL(1, 2))
                    If nu = lgs_Periode.GetalAsInteger Then
                        Dim tempSlip As New objSlipsTeVerwijderen
                        tempSlip.werkGeverNummer = WgNr
                        tempSlip.werkNemerNummer = empNr
                        ' The period is padded in front with "0" to three characters, "2" gives "002".
                        ' The net pay comes from SL(3, 5), and the first wage code and its amount
                        ' come from SL(20, 1) and SL(20, 3), both amounts shown with two decimals.
                        tempSlip.periode = AddCharToString(SL(1, 2), "0", 3, LogiSal.GeneralFunctions.StartPosition.LeftPlaceValue)
                        tempSlip.periodeDatum = SL(1, 3)
                        tempSlip.nettoBedrag = FormatNumber(SL(3, 5), 2)
                        tempSlip.eersteLoonCode = SL(20, 1)
                        tempSlip.bedrag = FormatNumber(SL(20, 3), 2)
                        tempSlip.productieDatum = SL(1, 4)
                        listSlipsTeVerwijderen.Add(tempSlip)
                    End If
                End If
            Loop
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - KiesSlip"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The rows are added in list order and their subitems follow the designer's column order. This
    ''' keeps the row index equal to the list index.
    ''' </summary>
    Private Sub FillListSlips()
        Dim nieuweLvwItem As ListViewItem
        Try
            fase = 0
            ErBnaam = ""
            lvw_Slips.Items.Clear()
            For Each slip As objSlipsTeVerwijderen In listSlipsTeVerwijderen
                nieuweLvwItem = New ListViewItem(slip.werkGeverNummer)
                lvw_Slips.Items.Add(nieuweLvwItem)
                With nieuweLvwItem
                    .SubItems.Add(slip.werkNemerNummer)
                    .SubItems.Add(slip.periode)
                    .SubItems.Add(slip.periodeDatum)
                    .SubItems.Add(slip.nettoBedrag)
                    .SubItems.Add(slip.eersteLoonCode)
                    .SubItems.Add(slip.bedrag)
                    .SubItems.Add(slip.productieDatum)
                End With
            Next
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - FillListSlips"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Verwijderen_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Verwijderen.Click
        Dim bericht As String, bNmrVerw As Boolean
        Try
            fase = 0
            ErBnaam = ""
            bNmrVerw = False
            ' The eighth character of opties decides whether portal removal is allowed. A "2"
            ' never allows it, a "3" allows it only for one named office, and any other value
            ' allows it. Verwijder repeats this same test, so the two must be kept in step.
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then
                bNmrVerw = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then
                bNmrVerw = False
            Else
                bNmrVerw = True
            End If
            fase = 6
            ' The warning appears only when the 35th character of WG(40) is "1", Less is 1, and
            ' removal is not allowed. Answering Yes stops before anything is deleted.
            If WG(40).Length >= 35 AndAlso (WG(40).Substring(34, 1) = "1" And sociaalInformatie.Less = 1) Then
                If Not bNmrVerw Then
                    MessBody = "LogiSal-ESS is momenteel niet beschikbaar. Dat betekent dat uw acties niet doorgezet kunnen worden. Ook niet achteraf."
                    MessBody += Environment.NewLine
                    MessBody += "Wilt u stoppen met verwijderen?"
                    MessKop = "Verwijderen en ESS"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                End If
            End If

            fase = 11
            If lgs_Periode.IsEmpty Then
                MessageBox.Show("Geef een periode op.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_Periode.Focus()
                Exit Sub
            End If

            If lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de salarisspecificaties die verwijderd moeten worden.", applicationTitle)
                Exit Sub
            Else
                bericht = "Weet u zeker dat u de geselecteerde boeking(en) wilt verwijderen?"
                If MessageBox.Show(bericht, applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' The Selected flags are copied by index. This depends on the list and the ListView
            ' still having the same length and order as the last search.
            For k As Integer = 0 To lvw_Slips.Items.Count - 1
                listSlipsTeVerwijderen(k).verwijderen = lvw_Slips.Items(k).Selected
            Next

            ' Verwijder gets the period box's current value, not the row's stored periode. It
            ' drops the selected bookings of that employee in that period (found by their
            ' creation time). A second selected row for that employee then reloads the already
            ' rewritten file and finds nothing left to drop.
            For Each werknemerTeVerwijderen As objSlipsTeVerwijderen In listSlipsTeVerwijderen
                If werknemerTeVerwijderen.verwijderen Then
                    LeesSlipFile(WgNr, werknemerTeVerwijderen.werkNemerNummer)
                    Verwijder(lgs_Periode.GetalAsInteger, werknemerTeVerwijderen.werkNemerNummer)
                End If
            Next

            cmd_Zoek.PerformClick()
            MessageBox.Show("Boekingen zijn verwijderd. Ook in ESS indien van toepassing. ", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Verwijderen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Bookings not selected in PerKilNr are copied line by line into SLX, 15 fields per line, and then
    ''' written back as the whole slip file. For example, bookings of 4, 4 and 5 lines with the
    ''' middle one in the period leave j at 9. Row and column 0 of SLX are unused. More than 10000
    ''' kept lines throw before SchrijfSlipFile, so the file is left unwritten.
    ''' </summary>
    Private Sub Verwijder(PerKilNr%, werkNemerNummer$)
        '25-06-2013: CASE transacties verwijderen
        Dim teller As Integer, bNmrVerw As Boolean, SLX(,) As String, k%, j%, x%, flt$
        Try
            ErBnaam = ""
            fase = 0
            flt = ""
            teller = 0
            k = 0
            x = 0
            j = 0
            ReDim SLX(10000, 15)
            teller = 0
            bNmrVerw = False
            ' This is the same setting test as in cmd_Verwijderen.
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then
                bNmrVerw = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then
                bNmrVerw = False
            Else
                bNmrVerw = True
            End If
            BoeknEind = False
            fase = 6
            Do Until BoeknEind
                teller = teller + 1
                fase = 5670
                ' teller counts bookings, and the loop ends once it passes lsfLaatste or when
                ' BoeknEind is set.
                If teller > lsfLaatste Then
                    Exit Do
                End If
                fase = 5671
                LeesBoeking(teller)
                Oude = Pad & WgNr
                fase = 7
                If PerKilNr = CInt(SL(1, 2)) AndAlso listSlipsTeVerwijderen.Exists(Function(s) s.verwijderen AndAlso s.werkNemerNummer = werkNemerNummer AndAlso s.productieDatum = SL(1, 4)) Then
                    fase = 73
                    ' A dropped booking is sent to VerwijderBoekingInLess while SL still holds it.
                    ' The Less value is tested only after LeesEmpStam has run for that booking.
                    If bNmrVerw Then
                        If WG(40).Length >= 35 AndAlso WG(40).Substring(34, 1) = "1" Then
                            EmpNr = werkNemerNummer
                            LeesEmpStam()
                            If sociaalInformatie.Less = 1 Then
                                SlipKillBas.VerwijderBoekingInLess()
                            End If
                        End If

                    End If

                Else
                    fase = 75
                    'lijst wordt als volgt uitgebreid
                    For k = 1 To SlLaatste
                        j = j + 1
                        For x = 1 To 15
                            SLX(j, x) = SL(k, x)
                        Next
                    Next
                End If
            Loop
            fase = 9
            ' Only the first j rows of lsf are overwritten, and lsfLaatste marks the new end. If
            ' every booking was in the period, j is 0 and the written file holds no bookings.
            For k = 1 To j
                For x = 1 To 15
                    lsf(k, x) = SLX(k, x)
                Next
            Next
            lsfLaatste = j
            SchrijfSlipFile(WgNr, werkNemerNummer)
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - Sub Verwijder"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SelectieOmdraaien_Click(sender As System.Object, e As System.EventArgs) Handles cmd_SelectieOmdraaien.Click
        Try
            fase = 0
            ErBnaam = ""
            ' The ListView is focused first because, with its default HideSelection, the inverted
            ' selection would not show while another control has focus.
            lvw_Slips.Focus()
            For k As Integer = 0 To lvw_Slips.Items.Count - 1
                lvw_Slips.Items(k).Selected = Not lvw_Slips.Items(k).Selected
            Next
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - cmd_SelectieOmdraaien_Click"
            ErPres()
        End Try
    End Sub

End Class
