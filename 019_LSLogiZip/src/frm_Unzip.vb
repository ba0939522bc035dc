Imports C1.C1Zip
Imports LogiSal.GeneralFunctions

Public Class frm_Unzip
    ''' <summary>
    ''' Every handler resets Fase and ErBnaam on entry, and its Catch names the handler in ErModule
    ''' before calling ErPres. Closing from here raises FormClosed, which shows frm_Copieren again
    ''' because quitingApplication is still False.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - cmd_Terug_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every way the form closes. frm_Copieren is made visible again only when
    ''' quitingApplication is False; after Einde it is being closed as well, so it is left alone.
    ''' </summary>
    Private Sub frm_Unzip_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            If quitingApplication = False Then
                Application.OpenForms("frm_Copieren").Visible = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - frm_Unzip_FormClosed" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' quitingApplication must be set before anything closes, so the FormClosed handler of this
    ''' form does not try to show frm_Copieren again. After that, frm_Copieren is closed, the
    ''' application is quit and CheckReorg is called, in that order.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            quitingApplication = True
            CloseForm("frm_Copieren")
            QuitApplication()
            LogiZipGeneral.CheckReorg()
        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on in the designer, so the form sees keys before the focused control does.
    ''' Enter is turned into a Tab to move to the next control, and F1 or F2 opens the help page.
    ''' </summary>
    Private Sub frm_Unzip_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/", "Kopieren.htm")
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - frm_Unzip_KeyDown" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The source folder comes from the per-user setting when multiUser equals the value tested
    ''' below, and from the global copy address otherwise. It is used only if that folder still
    ''' exists, and the zip list is filled only when a source folder was found.
    ''' </summary>
    Private Sub frm_Unzip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim waarschuwing As String = "Bestaande mappen worden NIET overschreven omdat dan mogelijk ongewenste vermenging ontstaat."
            lbl_FormTitle.Text = waarschuwing
            If instellingen.multiUser = "199959" Then
                If IO.Directory.Exists(gebruiker.directoryForZip) Then
                    txt_Bron.Text = gebruiker.directoryForZip
                Else
                    txt_Bron.Text = ""
                End If
            Else
                If IO.Directory.Exists(instellingen.copieerAdres) Then
                    txt_Bron.Text = instellingen.copieerAdres
                Else
                    txt_Bron.Text = ""
                End If
            End If

            ' The destination shown is Pad, the root under which each administration folder is
            ' rebuilt. The text box is disabled, so it cannot be changed on this form.
            txt_Bestemming.Text = Pad
            If txt_Bron.Text.Trim.Length <> 0 Then GetBestanden()

        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - frm_Unzip_Load" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears both lists, collects the *.zip names in the source folder into the shared
    ''' LogiZipGeneral.files array, sets filesLaatste to the last used index and then fills the zip
    ''' list from that array. With no zips, teller stays 0, filesLaatste becomes -1 and the fill
    ''' loop runs zero times.
    ''' </summary>
    Private Sub GetBestanden()
        Try
            Fase = 0 : ErBnaam = ""
            lst_ZipBestanden.Items.Clear()
            lst_Administraties.Items.Clear()
            Fase = 20
            ' maak directorylist van txt_Bron.Text
            Dim dir = From bestand In IO.Directory.EnumerateFiles(txt_Bron.Text, "*.zip")
                      Select bestand
            ' teller starts at 0. It counts the files here and is reused as the loop index below.
            Dim teller As Integer

            For Each item In dir
                ' Keeps only the part after the last backslash, so "C:\bak\adm.zip" becomes
                ' "adm.zip". Later code puts txt_Bron.Text straight in front of this name again,
                ' so the source path has to end with a backslash.
                LogiZipGeneral.files(teller) = item.Substring(item.LastIndexOf("\") + 1)
                teller = teller + 1
            Next
            LogiZipGeneral.filesLaatste = teller - 1

            For teller = 0 To LogiZipGeneral.filesLaatste
                lst_ZipBestanden.Items.Add(LogiZipGeneral.files(teller)) ' vulling listbox
            Next

        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - GetBestanden" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A trailing backslash is added because the zip paths are later built by plain concatenation
    ''' of the folder and the file name. The chosen folder is saved with the same multiUser test as
    ''' in Load, so the next Load starts in that folder.
    ''' </summary>
    Private Sub cmd_Dir_Click(sender As Object, e As EventArgs) Handles cmd_Dir.Click
        Try
            Fase = 0 : ErBnaam = ""
            fbd_GetBron.Description = "Selecteer de map waar de zip staat."
            If fbd_GetBron.ShowDialog() = DialogResult.OK Then
                txt_Bron.Text = fbd_GetBron.SelectedPath + "\"
                GetBestanden()
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = txt_Bron.Text
                Else
                    instellingen.copieerAdres = txt_Bron.Text
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Dir_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a zip rebuilds the administration list from that zip. The restore button stays
    ''' disabled until a zip has been chosen for the first time.
    ''' </summary>
    Private Sub lst_ZipBestanden_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_ZipBestanden.SelectedIndexChanged
        Try
            Fase = 0 : ErBnaam = ""
            If lst_ZipBestanden.SelectedItem Is Nothing Then Exit Sub
            GetAdministraties()
            cmd_Unzip.Enabled = True
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - lst_ZipBestanden_SelectedIndexChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only the entry names are needed here, so the zip is read with System.IO.Compression. The
    ''' first three characters of each entry path are taken as the administration code. A code is
    ''' added whenever it differs from the previous entry's code, so entries 001/a, 001/b, 002/c
    ''' give 001 and 002. A code that comes back after another code would be listed again.
    ''' </summary>
    Private Sub GetAdministraties()
        Try
            Fase = 0 : ErBnaam = ""
            Dim oudeAdministratie As String = ""
            lst_Administraties.Items.Clear()
            ' Open de zip
            Dim zipbestand = txt_Bron.Text + lst_ZipBestanden.SelectedItem.ToString
            ' Using closes the archive even when reading fails partway.
            Using archief As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(zipbestand)

                For Each entr In archief.Entries
                    ' Onderzoek of er een andere administratie voorkomt in deze zip.
                    If entr.FullName.Substring(0, 3) <> oudeAdministratie Then
                        oudeAdministratie = entr.FullName.Substring(0, 3)
                        lst_Administraties.Items.Add(oudeAdministratie)
                    End If
                Next
            End Using
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - GetAdministraties" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' At least one administration must be selected. The wait cursor set here is restored by
    ''' DoeC1Unzip on each of its exits, or by the Catch below.
    ''' </summary>
    Private Sub cmd_Unzip_Click(sender As Object, e As EventArgs) Handles cmd_Unzip.Click
        Try
            Fase = 0 : ErBnaam = ""
            If lst_Administraties.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer (in de rechterkolom) een of meerdere administraties die uitgepakt moeten worden.", "Unzip", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Cursor = Cursors.WaitCursor
                DoeC1Unzip()
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Unzip_Click" : ErPres()
            Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected zip with C1Zip and checks the password on the first entry. It requires
    ''' the first entry's three-character code to be a number from 1 to 999. Then every entry whose
    ''' code is selected is extracted into Pad plus that code. Progress lines go into
    ''' lst_Administraties after a blank line and a "LOG " header, below the selectable codes.
    ''' </summary>
    Private Sub DoeC1Unzip()
        Dim zipobj As New C1.C1Zip.C1ZipFile
        Try
            Fase = 2
            Dim zipbestand As String

            zipbestand = txt_Bron.Text + lst_ZipBestanden.SelectedItem.ToString
            lst_Administraties.Items.Add("")
            lst_Administraties.Items.Add("LOG ")

            Fase = 4
            zipobj.Open(zipbestand)
            Fase = 6

            Dim admAkkoord As String = ""
            Dim admGeweigerd As String = ""
            Dim ZIPadm As Integer
            Dim pwdOK As Boolean
            Dim zipadmEerste As String

            Fase = 8
            ' Only the first entry is used for the password check; all later entries are extracted
            ' with the same Password setting.
            Dim entr As C1.C1Zip.C1ZipEntry = zipobj.Entries(0)
            pwdOK = entr.CheckPassword
            If pwdOK = False Then
                Dim gelukt As Boolean = False
                ' Asks again until CheckPassword accepts the answer. An empty answer, which is
                ' also what Cancel gives, leaves the loop with gelukt still False.
                While gelukt = False
                    Fase = 81
                    LogiZipGeneral.MessKop = "Unzip lukt niet"
                    LogiZipGeneral.MessBody = "Dit bestand is mogelijk beveiligd met een wachtwoord: Geef het wachtwoord. "
                    LogiZipGeneral.InpBoxDefault = ""

                    LogiZipGeneral.InpBoxAntw = InputBox(LogiZipGeneral.MessBody, LogiZipGeneral.MessKop, LogiZipGeneral.InpBoxDefault)
                    If LogiZipGeneral.InpBoxAntw = "" Then Exit While
                    Fase = 83
                    zipobj.Password = LogiZipGeneral.InpBoxAntw
                    gelukt = entr.CheckPassword
                End While

                If gelukt = False Then
                    Cursor = Cursors.Default
                    MessageBox.Show("Kan het bestand niet openen. Wachtwoord niet correct. ", "SelnoDor Unzip", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Fase = 9
            ' For example, "001/x.dat" gives "001" and then 1, which passes. "000" gives 0 and is
            ' rejected with the message below, as is text that is no number (TryParse gives 0).
            zipadmEerste = entr.FileName.Substring(0, 3)
            Integer.TryParse(zipadmEerste, ZIPadm)

            If ZIPadm > 0 And ZIPadm < 1000 Then
            Else
                Cursor = Cursors.Default
                MessageBox.Show("Dit lijkt geen zip met SelnoDor mappen en bestanden. ", "SelnoDor Unzip", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' ErIsTerugGezet is set before any entry is extracted, so it is True even when every
            ' entry is later skipped or refused.
            LogiZipGeneral.ErIsTerugGezet = True
            Fase = 10
            For Each entr In zipobj.Entries

                Fase = 12
                Dim FileNaam As String = entr.FileName
                Dim zipadmString = FileNaam.Substring(0, 3)

                Dim AdmUitpakken As Boolean = False
                Dim AdmWordtGelezen As Boolean = False
                Dim ExtractError As Boolean = False

                Fase = 14
                Dim lst As String
                Fase = 16
                ' The entry's code is compared as a string with each selected list item, which are
                ' the codes added by GetAdministraties.
                For Each lst In lst_Administraties.SelectedItems
                    If zipadmString = lst Then
                        AdmWordtGelezen = True
                        Exit For
                    End If
                Next
                Fase = 20
                ' The administration folder must resolve strictly inside Pad. A code such as ".."
                ' would point to Pad's parent, so it is skipped and a line is written to the log.
                If AdmWordtGelezen = True AndAlso Not LigtBinnen(Pad, Pad + zipadmString) Then
                    AdmWordtGelezen = False
                    lst_Administraties.Items.Add("Map " + zipadmString + " valt buiten " + Pad + " en wordt overgeslagen.")
                End If
                If AdmWordtGelezen = True Then
                    Fase = 24
                    ExtractError = False
                    ' admAkkoord holds the last code approved for extraction and admGeweigerd the last code
                    ' refused, so the folder check and the question happen once per
                    ' administration. Because only the most recent code of each is kept, this
                    ' works only when each administration's entries are consecutive in the zip.
                    If admAkkoord = zipadmString Then
                        AdmUitpakken = True
                    Else
                        If admGeweigerd = zipadmString Then
                            AdmUitpakken = False
                        Else

                            ' Only the first entry of a code gets here. When its folder exists,
                            ' Yes deletes the whole tree and creates it again empty, so no old
                            ' files stay behind. No stores the code in admGeweigerd, and all of that
                            ' code's entries are then skipped.
                            If IO.Directory.Exists(Pad + zipadmString) Then ' geldt voor eerste keer dat admin wordt gelezen.
                                LogiZipGeneral.MessKop = "SelnoDor Unzip"
                                LogiZipGeneral.MessBody = "Voor deze administratie " + zipadmString + " bestaat al een map."
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + System.Environment.NewLine
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + "Nu wordt eerst de bestaande map verwijderd"
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + System.Environment.NewLine
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + "en dan de zip teruggezet."
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + System.Environment.NewLine
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + "Dit voorkomt dat oude bestanden blijven bestaan."
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + System.Environment.NewLine
                                LogiZipGeneral.MessBody = LogiZipGeneral.MessBody + "Akkoord?"
                                LogiZipGeneral.Antw = MessageBox.Show(LogiZipGeneral.MessBody, LogiZipGeneral.MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                If LogiZipGeneral.Antw = Windows.Forms.DialogResult.Yes Then
                                    IO.Directory.Delete(Pad + zipadmString, True)
                                    lst_Administraties.Items.Add("Map " + zipadmString.ToString + " verwijderd.")
                                    Refresh()
                                    Threading.Thread.Sleep(1000)
                                    ' admAkkoord is set before any extraction, so the following entries
                                    ' of this code go straight to extraction without asking again.
                                    admAkkoord = zipadmString  ' Hier al doen zodat volgende records wel terugkomen.
                                    AdmUitpakken = True
                                    IO.Directory.CreateDirectory(Pad + zipadmString)
                                    lst_Administraties.Items.Add("Map " + zipadmString.ToString + " gemaakt.")
                                    lst_Administraties.Items.Add("Map " + zipadmString.ToString + " wordt unzipt. ")
                                    Refresh()

                                Else ' DialogResult.No
                                    admGeweigerd = zipadmString
                                    AdmUitpakken = False
                                    lst_Administraties.Items.Add("Map " + zipadmString.ToString + " bestaat al.")
                                    lst_Administraties.Items.Add("Terugzetten niet akkoord. ")
                                End If
                                Fase = 30
                            Else
                                Fase = 40
                                ' When no folder exists yet, it is created without asking, and the
                                ' code is recorded in admAkkoord so its remaining entries are extracted
                                ' too.
                                MkDir(Pad + zipadmString)
                                admAkkoord = zipadmString  'admAkkoord is dient voor de check of er meerdere mappen van dezelfde admin comen (ook andere records)
                                lst_Administraties.Items.Add("Map " + zipadmString.ToString + " wordt unzipt. ")
                                AdmUitpakken = True
                            End If

                        End If
                    End If ' Ja of nee
                    Fase = 51
                    If AdmUitpakken Then
                        Fase = 53
                        Dim PadMetBestand As String
                        ' Substring(4) drops the three-character code and the separator after it.
                        ' With Pad "C:\data\", the entry "001/sub/x.dat" becomes
                        ' "C:\data\001\sub/x.dat".
                        PadMetBestand = Pad + zipadmString + "\" + FileNaam.Substring(4) ' Haalt XXX weg
                        Try
                            ' The rest of the entry name could climb out with ".." parts, so only
                            ' targets that resolve strictly inside the administration folder are
                            ' extracted.
                            If LigtBinnen(Pad + zipadmString, PadMetBestand) Then
                                entr.Extract(PadMetBestand)    ' enige lijn
                            Else
                                ExtractError = True
                                lst_Administraties.Items.Add("Bestand " + FileNaam + " valt buiten map " + zipadmString + " en wordt overgeslagen.")
                            End If
                        Catch ex As Exception
                            ExtractError = True
                            MessageBox.Show(Err.Description)
                            lst_Administraties.Items.Add(Err.Description)
                        End Try
                    End If
                End If
            Next
            Fase = 70
            ' The cursor is reset before the final message, so the wait cursor is not left on
            ' while the user reads the log.
            Cursor = Cursors.Default
            MessageBox.Show("Controleer het log achter deze melding. Daarna wordt reorganiseren gestart.", "SelnoDor Unzip", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Fase = 99
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - DoeC1Unzip" : ErPres()
            Cursor = Cursors.Default
        Finally
            zipobj.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when doel, fully resolved, lies strictly below basis. basis gets exactly
    ''' one trailing backslash, so "C:\data\0012\x" is not inside "C:\data\001". A path equal to
    ''' basis fails the length test. Case is ignored, and an empty basis means the current
    ''' directory. Any exception from GetFullPath returns False, which makes the caller skip that
    ''' folder or file.
    ''' </summary>
    Private Function LigtBinnen(basis As String, doel As String) As Boolean
        Try
            Dim basisVol As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(basis), ".", basis)).TrimEnd("\"c, "/"c) + IO.Path.DirectorySeparatorChar
            Dim doelVol As String = IO.Path.GetFullPath(doel)
            Return doelVol.Length > basisVol.Length AndAlso doelVol.StartsWith(basisVol, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
