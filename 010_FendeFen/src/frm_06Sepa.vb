Imports System.IO
Imports LogiSal

Public Class frm_06Sepa
    ''' <summary>
    ''' Rows start at 1, so row 0 and column 0 stay unused. Column 1 holds an account number as
    ''' returned by VerwijderVoorloopNullen, and columns 2 to 4 hold the second to fourth fields of
    ''' the same import line. A file with more than 100000 kept lines throws, and the catch ends the
    ''' import before any record is changed.
    ''' </summary>
    Private SB(100000, 4) As String
    ''' <summary>
    ''' Last filled row of SB for the current import. The matching loops stop here, so rows left
    ''' over from an earlier, longer import are never compared.
    ''' </summary>
    Private SbLaatste As Integer

    '------------------------------------------------------------------------------------------
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Set before closing so FormClosing does not try to show frm_06WerkgeverKies again,
            ' because that form is closed on the next line.
            quitingApplication = True

            CloseForm("frm_06WerkgeverKies")
            Me.Close()

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_ExportCsv_Click(sender As Object, e As EventArgs) Handles cmd_ExportCsv.Click
        Dim filePath As String = ""
        Dim delimiter As String = ";"

        Try
            Fase = 0
            ErBnaam = ""

            Me.lst_Bestanden.Items.Clear()

            ' Answering No leaves the list cleared and creates no file.
            If MessageBox.Show("Hiermee maakt u een export csv-bestand met alle rekeningnummers van alle werknemers en werkgevers enz. in LogiSal." + Environment.NewLine + "Dit bestand kunt u insturen naar ibanbicservice.nl" + Environment.NewLine + "Wilt u dit bestand nu maken?", "Export bestand CSV", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Return
            End If

            sfd_OpslaanAls.Filter = "CSV bestanden (*.CSV)|*.CSV"
            If sfd_OpslaanAls.ShowDialog() = DialogResult.OK Then
                filePath = sfd_OpslaanAls.FileName
            Else
                Return
            End If


            ' A StreamWriter opened on a path overwrites an existing file of that name rather than
            ' appending to it.
            Dim sw As StreamWriter = New StreamWriter(filePath)

            For WgIndex As Integer = 1 To WGDexlaatste
                ' The first three characters of each WGdex entry are the employer number. WgNr is
                ' assigned first because LeesWgStam takes no argument, and the later calls in this
                ' loop read WgNr too.
                WgNr = WGdex(WgIndex).Substring(0, 3)

                Me.lst_Bestanden.Items.Add(Pad & WgNr & "\" & WgNr & "wg.dat")


                LeesWgStam()

                ' Per employer the lines come out grouped: field 11, field 37, then the nine
                ' reserve entries, then every employee. The second column of each line says where
                ' the number came from, so the import could locate it again.
                WegschrijvenWgGegevens(sw, delimiter, 11)
                WegschrijvenWgGegevens(sw, delimiter, 37)
                WegschrijvenReserveringsGegevens(sw, delimiter)
                WegschrijvenWerknemerGegevens(sw, delimiter)
            Next

            sw.Flush()
            sw.Close()

            MessageBox.Show("Sepa export bestand gemaakt", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - cmd_ExportCsv_Click"
            ErPres()
        End Try
    End Sub


    Private Sub WegschrijvenWgGegevens(streamWriter As StreamWriter, delimiter As String, arrayIndex As Integer)
        Dim csvLine As String
        Try
            Fase = 0
            ErBnaam = ""

            csvLine = WG(arrayIndex).Trim()
            ' Cut to 20 characters. EditBankRekeningNummer applies the same cut on import, so both
            ' sides compare the same text.
            If csvLine.Length > 20 Then
                csvLine = csvLine.Substring(0, 20)
            End If
            ' Val reads only the leading digits. A blank value, an all-zero value, or a value that
            ' starts with letters gives 0 and is skipped. Anything of four characters or fewer is
            ' skipped as well.
            If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                ' Example: number 123456789 in field 11 of employer 001 becomes the line
                ' "123456789;001WG-veld11".
                csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "WG-veld" & arrayIndex
                streamWriter.WriteLine(csvLine)
            End If

        Catch ex As Exception
            ' Each writer has its own catch. A failure here is reported, and the export then goes
            ' on with the next section, so the file can lack some of this employer's lines.
            ErModule = "Kasstaat - frm_Sepa - WegschrijvenWgGegevens"
            ErPres()
        End Try
    End Sub


    Private Sub WegschrijvenReserveringsGegevens(streamWriter As StreamWriter, delimiter As String)
        Dim csvLine As String
        Try
            Fase = 0

            ' Loads the reserve entries of this employer. Field 24 of entries 1 to 9 is exported
            ' under the tag "RE-res" plus the entry number.
            LeesReserveringen(WgNr)

            For res As Integer = 1 To 9
                csvLine = ResStam(res, 24).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "RE-res" & res
                    streamWriter.WriteLine(csvLine)
                End If
            Next

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - WegschrijvenReserveringsGegevens"
            ErPres()
        End Try
    End Sub


    Private Sub WegschrijvenWerknemerGegevens(streamWriter As StreamWriter, delimiter As String)
        Dim csvLine As String = ""

        Try
            Fase = 0
            ErBnaam = ""

            LeesEmpDex()
            For empIndex As Integer = 1 To EmpLaatste
                ' Fase holds the current employee index, so its value at a failure points to the
                ' employee being processed.
                Fase = empIndex
                EmpNr = EmpDex(empIndex).Substring(0, 4)

                LeesEmpStam()

                ' Substring(0, 34) needs at least 34 characters. A shorter entry throws, and the
                ' catch then skips the remaining employees of this employer.
                csvLine = Emp(12).Substring(0, 34).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    ' Example: employee 0042 of employer 001 gives the tag "001EM0042-veld12". The
                    ' same pattern is used for fields 16, 27, 29 and 50.
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "EM" & EmpNr & "-veld12"
                    streamWriter.WriteLine(csvLine)
                End If
                csvLine = Emp(16).Substring(0, 34).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "EM" & EmpNr & "-veld16"
                    streamWriter.WriteLine(csvLine)
                End If
                csvLine = Emp(27).Substring(0, 34).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "EM" & EmpNr & "-veld27"
                    streamWriter.WriteLine(csvLine)
                End If
                csvLine = Emp(29).Substring(0, 34).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "EM" & EmpNr & "-veld29"
                    streamWriter.WriteLine(csvLine)
                End If
                csvLine = Emp(50).Substring(0, 34).Trim
                If (csvLine.Length > 4) And (Val(csvLine) <> 0) Then
                    csvLine = VerwijderVoorloopNullen(csvLine) & delimiter & WgNr & "EM" & EmpNr & "-veld50"
                    streamWriter.WriteLine(csvLine)
                End If
            Next

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - WegschrijvenWerknemerGegevens"
            ErPres()
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    Private Sub cmd_Import_Click(sender As Object, e As EventArgs) Handles cmd_Import.Click
        Dim fFilepath As String = ""
        Dim gewijzigd As Boolean
        Dim word As String = ""
        ' Starts at 1 so the first kept line lands in row 1 of SB, matching the 1-based loops that
        ' search SB.
        Dim bestLengte As Integer = 1

        gewijzigd = False

        Dim sbWord() As String

        Try
            Fase = 0
            ErBnaam = ""

            Me.lst_Bestanden.Items.Clear()

            If MessageBox.Show("Hiermee importeert u csv-bestand met alle IBAN/BIC nummers van alle werknemers en werkgevers enz. in LogiSal." + Environment.NewLine + "Dit bestand krijgt van ibanservice.nl" + Environment.NewLine + "Wilt u nu importeren?", "Import bestand csv", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Return
            End If

            ofd_OpenFile.Filter = "CSV bestanden (*.CSV)|*.CSV|Tekst bestanden (*.TXT)|*.TXT"
            ofd_OpenFile.FilterIndex = 1

            If ofd_OpenFile.ShowDialog() = DialogResult.OK Then
                fFilepath = ofd_OpenFile.FileName

                Me.lst_Bestanden.Items.Add(fFilepath)
            Else
                Return
            End If

            ' The whole file is read into SB before any record is touched. A line with fewer than
            ' four semicolon-separated fields throws here, and nothing is changed.
            Using inFile As StreamReader = New StreamReader(fFilepath)
                Do Until inFile.EndOfStream
                    word = inFile.ReadLine()
                    sbWord = word.Split(";"c)
                    ' Lines whose second field is blank are dropped, so their numbers never match
                    ' and stay as they are.
                    If sbWord(1).Trim().Length <> 0 Then
                        ' Stripped the same way as the stored numbers are before comparison, so
                        ' leading zeros on either side do not block a match.
                        SB(bestLengte, 1) = VerwijderVoorloopNullen(sbWord(0))
                        SB(bestLengte, 2) = sbWord(1)
                        SB(bestLengte, 3) = sbWord(2)
                        SB(bestLengte, 4) = sbWord(3)
                        bestLengte += 1
                    End If
                Loop
                SbLaatste = bestLengte - 1
            End Using

            ' The employer index is reloaded here, so the loop covers the employers currently on
            ' disk.
            LeesWgDex()
            For kIndex As Integer = 1 To WGDexlaatste
                gewijzigd = False
                WgNr = WGdex(kIndex).Substring(0, 3)

                LeesWgStam()

                Me.lst_Bestanden.Items.Add("Lezen " & Pad & WgNr & "\" & WgNr & "wg.dat")

                ' One gewijzigd flag covers both fields, so the employer record is written once if
                ' either matched. An unmatched field in that record is written back as it was,
                ' trimmed.
                WG(11) = EditBankRekeningNummer(WG(11).Trim, gewijzigd)
                WG(37) = EditBankRekeningNummer(WG(37).Trim, gewijzigd)
                If gewijzigd Then
                    Me.lst_Bestanden.Items.Add("Schrijven " & Pad & WgNr & "\" & WgNr & "wg.dat")
                    SchrijfWgStam()
                End If

                ' Reset so the reserve file is written only for a match among the reserve entries.
                gewijzigd = False
                EditReserveringen(WgNr, gewijzigd)
                If gewijzigd Then
                    Me.lst_Bestanden.Items.Add("Schrijven " & Pad & WgNr & "\" & WgNr & "resver.dat")
                    SchrijfWgReserv()
                End If

                gewijzigd = False

                ' Each employee record is saved inside this call, one write per employee that had
                ' a match.
                EditWerknemerRekeningNummers(WgNr)
            Next

            MessageBox.Show("Sepa import gedaan", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - cmd_Import_Click"
            ErPres()
        End Try
    End Sub

    Private Sub EditReserveringen(WgNr As String, ByRef gewijzigd As Boolean)
        Dim wegTeVervangen As String

        Try
            Fase = 0
            ErBnaam = ""

            ' Reloads the reserve entries for this employer. SchrijfWgReserv in the caller writes
            ' them back after the caller sees gewijzigd.
            LeesReserveringen(WgNr)

            For resIndex As Integer = 1 To 9
                wegTeVervangen = ResStam(resIndex, 24).Trim()
                If (wegTeVervangen.Length > 4) And (Val(wegTeVervangen) <> 0) Then
                    wegTeVervangen = VerwijderVoorloopNullen(wegTeVervangen)
                    ' The search does not stop at a match. If several SB rows share the same first
                    ' column, the last one's values are the ones kept.
                    For sbIndex As Integer = 1 To SbLaatste
                        If SB(sbIndex, 1) = wegTeVervangen Then
                            gewijzigd = True

                            ' Field 24 receives column 2 of the import line and field 26 receives
                            ' column 3; column 4 is not used.
                            ResStam(resIndex, 24) = SB(sbIndex, 2)
                            ResStam(resIndex, 26) = SB(sbIndex, 3)

                            Me.lst_Bestanden.Items.Add("RES " & resIndex & " " & SB(sbIndex, 2) & " " & SB(sbIndex, 3))
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - EditReserveringen"
            ErPres()
        End Try
    End Sub


    Private Function EditBankRekeningNummer(rekeningNummer As String, ByRef gewijzigd As Boolean) As String
        Dim gegeven As String = rekeningNummer
        Try
            Fase = 0
            ErBnaam = ""

            If rekeningNummer.Length > 20 Then
                rekeningNummer = rekeningNummer.Substring(0, 20)
            End If
            ' Unlike the export, there is no Val check here. A value of five or more characters is
            ' looked up even when it starts with letters.
            If rekeningNummer.Length > 4 Then
                rekeningNummer = VerwijderVoorloopNullen(rekeningNummer)
                For sbIndex As Integer = 1 To SbLaatste
                    Fase = sbIndex

                    If SB(sbIndex, 1) = rekeningNummer Then
                        gewijzigd = True
                        ' The match is rebuilt from column 2 and column 3 through AddCharToString,
                        ' with widths of 34 and then 45. The result replaces the whole field.
                        rekeningNummer = AddCharToString(SB(sbIndex, 2), " ", 34, GeneralFunctions.StartPosition.Right, 0) & SB(sbIndex, 3)
                        rekeningNummer = AddCharToString(rekeningNummer, " ", 45, GeneralFunctions.StartPosition.Right, 0)


                        Me.lst_Bestanden.Items.Add(rekeningNummer)
                        ' Returns on the first matching row, unlike EditReserveringen.
                        Return rekeningNummer
                    End If
                Next
            End If

            ' When nothing matches, the field is returned as it was given.
            Return gegeven

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - EditBankRekeningNummer"
            ErPres()
            ' On an error the value is returned in whatever state it had reached, so the caller
            ' still stores a string.
            Return rekeningNummer
        End Try
    End Function


    Private Sub EditWerknemerRekeningNummers(WgNr As String)
        Dim gewijzigd As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            ' The employee index is loaded inside the employer loop, after WgNr has been set by
            ' the caller.
            LeesEmpDex()
            For empIndex As Integer = 1 To EmpLaatste
                gewijzigd = False

                EmpNr = EmpDex(empIndex).Substring(0, 4)

                LeesEmpStam()

                ' All five fields share one flag, so an employee record is written at most once,
                ' however many of its fields matched.
                EditWerknemerRegelRekeningNummer(12, gewijzigd)
                EditWerknemerRegelRekeningNummer(16, gewijzigd)
                EditWerknemerRegelRekeningNummer(27, gewijzigd)
                EditWerknemerRegelRekeningNummer(29, gewijzigd)
                EditWerknemerRegelRekeningNummer(50, gewijzigd)

                If gewijzigd Then
                    Me.lst_Bestanden.Items.Add("Schrijven " & Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat")
                    SchrijfEmpStam()
                End If
            Next
        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - EditWerknemerRkeningNummers"
            ErPres()
        End Try
    End Sub


    Private Sub EditWerknemerRegelRekeningNummer(werkNemerIndex As Integer, ByRef gewijzigd As Boolean)
        Dim wegTeVervangen As String

        Try
            Fase = 0
            ErBnaam = ""
            ' This needs at least 34 characters, the same as the export, so only the first 34
            ' positions hold the account number.
            wegTeVervangen = Emp(werkNemerIndex).Substring(0, 34).Trim
            If (wegTeVervangen.Length > 4) And (Val(wegTeVervangen) <> 0) Then
                wegTeVervangen = VerwijderVoorloopNullen(wegTeVervangen)
                For sbIndex As Integer = 1 To SbLaatste
                    If SB(sbIndex, 1) = wegTeVervangen Then
                        gewijzigd = True

                        wegTeVervangen = AddCharToString(SB(sbIndex, 2), " ", 34, GeneralFunctions.StartPosition.Right, 0) & SB(sbIndex, 3)
                        wegTeVervangen = AddCharToString(wegTeVervangen, " ", 45, GeneralFunctions.StartPosition.Right, 0)

                        ' The new entry is the 45-character value followed by the original's last
                        ' 74 characters. For a 119-character entry the total length stays the
                        ' same.
                        Emp(werkNemerIndex) = wegTeVervangen & Emp(werkNemerIndex).Substring(45)

                        Me.lst_Bestanden.Items.Add(EmpNr & " Veld" & werkNemerIndex & " " & SB(sbIndex, 2) & " " & SB(sbIndex, 3))
                    End If
                Next
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - EditWerknemerRegelRekeningNummer"
            ErPres()
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' quitingApplication is not set here, so FormClosing shows frm_06WerkgeverKies again
            ' when the flag is False.
            Me.Close()
        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub frm_06Sepa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""

            If Not quitingApplication Then

                ' If frm_06WerkgeverKies is not open, the lookup returns Nothing. The resulting
                ' exception goes to ErPres and the form still closes.
                System.Windows.Forms.Application.OpenForms("frm_06WerkgeverKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - frm_06Sepa_FormClosing"
            ErPres()
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub frm_06Sepa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' KeyPreview is on, so the form sees these keys before the focused control. Enter is
            ' turned into Tab to move focus to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Kasstaat.htm")
            End If

        Catch ex As Exception
            ErModule = "Kasstaat - frm_Sepa - frm_06Sepa_KeyDown"
            ErPres()
        End Try
    End Sub


    '------------------------------------------------------------------------------------------
    Private Sub frm_06Sepa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
