Imports C1.C1Report
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography
Imports C1.C1Pdf
Imports LogiSal

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    '============================================================================================================================================================
    Private Sub cmdXmlBapi_Click(sender As Object, e As EventArgs) Handles cmdXmlBapi.Click
        ' Saves the return as an XML file in the chosen output folder and can then start an
        ' external submission tool. The steps run in a fixed order: refuse menu 77 and demo use,
        ' find the source file and reference, hide the buttons, confirm suspected errors, settle
        ' the folder, adjust the reference, build the file, copy it, then optionally launch the
        ' tool. Any exception lands in the outer catch, which sets ErModule and calls ErPres.
        Try
            ' Menu choice 77 cannot be handed in this way, so the notice is shown and the handler
            ' stops before any button is hidden or any file is touched, whichever button is
            ' pressed.
            If GeneralFunctions.instellingen.keuzeMenu = "77" Then
                GeneralFunctions.Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort."
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim PadNaam, MijnFile As String
            Dim i, j As Integer
            ' Fase gets a new number before each stage, so the shared state shows how far the
            ' handler got when the outer catch reports an error.
            GeneralFunctions.Fase = 103
            ' Demo and NUL versions may not hand in returns; KnoppenZien runs here even though
            ' nothing has been hidden yet.
            If GeneralFunctions.DemoVersie = True Or NULversie = True Then
                GeneralFunctions.Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                MessKop = "LogiSal Loonaangifte"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call KnoppenZien()
                Exit Sub
            End If
            GeneralFunctions.Fase = 109
            ' From the history, AangifteZien holds the full path of a saved return, and the loop
            ' leaves j one past the last backslash. Example: for C:\A\LA1234.xml the backslashes
            ' are at 3 and 5, so j ends at 6, Right keeps the 10 characters LA1234.xml, and Left
            ' drops the four characters of the extension, giving LA1234 as XKenmerk.
            If VanHist = True Then
                GeneralFunctions.Oude = AangifteZien
                i = 0 : j = 0
                Do
                    j = i + 1
                    i = InStr(j, GeneralFunctions.Oude, "\")
                Loop While i > 0
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Oude, Len(GeneralFunctions.Oude) - j + 1)
                GeneralFunctions.Oude = Microsoft.VisualBasic.Left(GeneralFunctions.Oude, Len(GeneralFunctions.Oude) - 4)
                XKenmerk = GeneralFunctions.Oude
                PadNaam = AangifteZien
            Else
                ' A new return is copied from tempxml.tmp in the employer's folder under Pad; for
                ' a new return XLHmaken runs before that copy further down.
                PadNaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\tempxml.tmp"
            End If
            GeneralFunctions.Fase = 111
            ' All buttons are hidden and the form is repainted at once, so the change shows before
            ' the dialogs, pause and copy below run on the UI thread.
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlBapi.Visible = False : CmdEinde.Visible = False
            btnSepa.Visible = False : cmdTerug.Visible = False : cmdWebLA.Visible = False
            cmdEmail.Visible = False
            Me.Refresh()
            GeneralFunctions.Fase = 115
            ' The flag is cleared before asking, so a later click goes straight through without
            ' the question; answering No restores the buttons and stops.
            If VermoedFout = True Then
                VermoedFout = False
                GeneralFunctions.Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                MessKop = "LogiSal LA"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then
                    Call KnoppenZien()
                    Exit Sub
                End If
            End If

            GeneralFunctions.Fase = 121
            GeneralFunctions.Fout = 0
            ' LicGeg(18) holds the output folder for saved returns and is trimmed before use.
            Xom = Trim(GeneralFunctions.LicGeg(18)) '\ moet op einde van tekst staan.
            ' An empty setting stays empty and then fails Directory.Exists, which sends the user
            ' to the folder dialog.
            If Len(Xom) <> 0 Then
                If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
            End If
            GeneralFunctions.Fase = 21001
            'Xom voor een opgeslagen xml-bestand
            If Directory.Exists(Xom) = False Then '== path kan niet worden gevonden.
                Xom = ""
                Dim FBD2 As New FolderBrowserDialog
                FBD2.ShowNewFolderButton = True
                FBD2.SelectedPath = Xom
                FBD2.Description = "Bestand opslaan in "
                If FBD2.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Xom = FBD2.SelectedPath
                    If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
                Else
                    Call KnoppenZien()
                    Exit Sub
                End If
                If Xom <> GeneralFunctions.LicGeg(18) Then
                    GeneralFunctions.LicGeg(18) = Xom
                    GeneralFunctions.SchrijfLicentieGegevens() 'Moet worden geschreven.
                End If

            End If
            GeneralFunctions.Fase = 956
            If GeneralFunctions.instellingen.keuzeMenu = "77" Then
                GeneralFunctions.Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort."
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' For a return from history outside menus 72 and 73, the user may change the last two
            ' characters of the reference, which the code treats as a day number, so the same
            ' return is not refused as a repeat.
            If GeneralFunctions.instellingen.keuzeMenu <> "72" And GeneralFunctions.instellingen.keuzeMenu <> "73" Then
                If VanHist = True Then
                    GeneralFunctions.Oude = "Als deze aangifte al een keer met LogiPoort is ingezonden dan is het onderstaande voor u van belang."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "LogiPoort accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"

                    MessKop = "LogiPoort herhaald indienen."
                    MessBody = GeneralFunctions.Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = Windows.Forms.DialogResult.Yes Then
                        ' Values below 28 go up by one and others go down by one, and a single
                        ' digit gets a leading zero so the result stays two characters. Example: a
                        ' reference ending in 14 becomes 15, 28 becomes 27, and 08 becomes 09; a
                        ' non-numeric tail counts as 0 and becomes 01.
                        GeneralFunctions.Oude = Microsoft.VisualBasic.Right(XKenmerk, 2)
                        If Val(GeneralFunctions.Oude) < 28 Then
                            GeneralFunctions.Oude = Val(GeneralFunctions.Oude) + 1
                        Else
                            GeneralFunctions.Oude = Val(GeneralFunctions.Oude) - 1
                        End If
                        If Len(GeneralFunctions.Oude) = 1 Then GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
                        XKenmerk = Microsoft.VisualBasic.Left(XKenmerk, Len(XKenmerk) - 2) & GeneralFunctions.Oude
                        GeneralFunctions.Oude = ""
                    End If
                End If
            End If
            GeneralFunctions.Fase = 958
            ' InStr is one-based, so Substring(0, i - 1) keeps the text before LA and Substring(i
            ' + 1) keeps the text after it. Example: XLA0515 with WgNr 12 and choice 72 gives i =
            ' 2 and XTKPREC120515; choice 73 puts TKPBAK in that place, and other choices leave
            ' the reference unchanged.
            i = Microsoft.VisualBasic.InStr(XKenmerk, "LA")
            If i > 0 Then
                If LaPaKeuze = "72" Then
                    XKenmerk = XKenmerk.Substring(0, i - 1) & "TKPREC" & GeneralFunctions.WgNr & XKenmerk.Substring(i + 1)
                ElseIf LaPaKeuze = "73" Then
                    XKenmerk = XKenmerk.Substring(0, i - 1) & "TKPBAK" & GeneralFunctions.WgNr & XKenmerk.Substring(i + 1)
                End If
            End If
            GeneralFunctions.Fase = 9581
            If JopBel = True Then
                ' The stored file name is the reference plus .xml in both cases.
                XMLopslag = XKenmerk & ".xml"
            Else
                XMLopslag = XKenmerk & ".xml"
            End If
            GeneralFunctions.Fase = 957
            Me.Refresh()
            ' A new return is built by XLHmaken before the copy; a return from history is copied
            ' as it is.
            If VanHist = False Then Call XLHmaken()
            GeneralFunctions.Fase = 959
            Call GeneralFunctions.Pause(2)
            If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
            ' ErBnaam describes the copy while it runs and is cleared only after the copy
            ' succeeds. A failed copy tells the user to save through another button, restores the
            ' buttons and stops.
            GeneralFunctions.ErBnaam = "Kopieer " & PadNaam & " naar " & Xom & XMLopslag
            Try
                FileCopy(PadNaam, Xom & XMLopslag)
            Catch ex As Exception
                MessKop = "Fout "
                MessBody = "Het opslaan in " & Xom & XMLopslag & " is niet gelukt. Controleer het adres en de naam. " & _
                " Eventueel kunt u de XML opslaan via 1 van de knoppen Opslaan. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Call KnoppenZien()
                Exit Sub
            End Try
            GeneralFunctions.ErBnaam = ""
            ' In JopBel mode the handler ends after saving, without offering to launch a tool.
            If JopBel = True Then
                Call KnoppenZien()
                Exit Sub
            End If
            MijnFile = "Loonaangifte is opgeslagen: " & Xom & XMLopslag & Environment.NewLine & "Wilt u nu LogiPoort (of LoonSom Connect) starten?"

            ' The prompt shows the full saved path; No skips the launch and only restores the
            ' buttons.
            If MessageBox.Show(MijnFile, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                ' The tool path comes from LicGeg(17). When that file is missing, the user picks
                ' an executable, which is stored and written back; Cancel ends the run with the
                ' buttons restored.
                Dim lpPgm As String = GeneralFunctions.LicGeg(17).Trim
                If Not File.Exists(lpPgm) Then
                    Dim FBD As New OpenFileDialog
                    FBD.Title = "Zoek LogiPoort.exe"
                    FBD.Filter = "(*.exe)|*.exe"
                    If FBD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        lpPgm = FBD.FileName
                        GeneralFunctions.LicGeg(17) = lpPgm
                        GeneralFunctions.SchrijfLicentieGegevens() 'Moet worden geschreven.
                    Else
                        Call KnoppenZien()
                        Exit Sub
                    End If
                End If
                ' The name match ignores case through ToUpper. Either of the two named executables
                ' is started through Shell with its path quoted and an extra argument after it,
                ' without waiting; any other program is started through Process.Start with no
                ' arguments.
                If lpPgm.ToUpper.IndexOf("LOONSOMBAPI.EXE") <> -1 Or lpPgm.ToUpper.IndexOf("LOONSOMCONNECT.EXE") <> -1 Then
                    lpPgm = """" & lpPgm & """ - logisal"
                    Shell(lpPgm, AppWinStyle.NormalFocus, False)
                Else
                    Process.Start(lpPgm)
                End If
            End If
            Call KnoppenZien()
            GeneralFunctions.Oude = "VanBapi"
            If JopBel = True AndAlso JopWgLaatste <> 1 Then
                Me.Close()
            End If
        Catch ex As Exception
            ' The module name is set just before ErPres, so the report names this handler.
            GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdXmlBapi_Click"
            Call GeneralFunctions.ErPres()
        End Try
    End Sub
    '========================================================================================================================================
    Private Sub cmdLis_Click(sender As Object, e As EventArgs) Handles cmdLis.Click
        Dim FNm, PAd As String
        Dim EncryptError As Boolean
        Dim PadNaam As String
        ' Saves the return under its reference in the employer folder, encrypts it and hands it to
        ' the mail helper for sending. The opening checks, the history lookup, the hidden buttons,
        ' the error question and the reference changes follow the same rules as the save handler
        ' above. The differences are that no output folder is asked for and the file goes to the
        ' mail helper instead of an external tool.
        Try
            If GeneralFunctions.instellingen.keuzeMenu = "77" Then
                GeneralFunctions.Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort."
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim i, j As Integer
            If GeneralFunctions.DemoVersie = True Or NULversie = True Then
                GeneralFunctions.Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                MessKop = "LogiSal Loonaangifte"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call KnoppenZien()
                Exit Sub
            End If
            ' This uses the same path split as the save handler: j ends one past the last
            ' backslash, so the file name without its four-character extension becomes XKenmerk.
            If VanHist = True Then
                GeneralFunctions.Oude = AangifteZien
                i = 0 : j = 0
                Do
                    j = i + 1
                    i = InStr(j, GeneralFunctions.Oude, "\")
                Loop While i > 0
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Oude, Len(GeneralFunctions.Oude) - j + 1)
                GeneralFunctions.Oude = Microsoft.VisualBasic.Left(GeneralFunctions.Oude, Len(GeneralFunctions.Oude) - 4)
                XKenmerk = GeneralFunctions.Oude
                PadNaam = AangifteZien
            Else
                PadNaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\tempxml.tmp"
            End If
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False : cmdXmlBapi.Visible = False : CmdEinde.Visible = False
            btnSepa.Visible = False : cmdTerug.Visible = False : cmdWebLA.Visible = False
            cmdEmail.Visible = False
            Me.Refresh()
            If VermoedFout = True Then
                VermoedFout = False
                GeneralFunctions.Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt indienen?"
                MessKop = "LogiSal LA"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then
                    Call KnoppenZien()
                    Exit Sub
                End If
            End If
            GeneralFunctions.Fase = 956
            If GeneralFunctions.instellingen.keuzeMenu <> "72" And GeneralFunctions.instellingen.keuzeMenu <> "73" Then
                If VanHist = True Then
                    GeneralFunctions.Oude = "Als deze aangifte al een keer met LIS is ingezonden dan is het onderstaande voor u van belang."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "LIS accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"

                    MessKop = "LIS herhaald indienen."
                    MessBody = GeneralFunctions.Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = Windows.Forms.DialogResult.Yes Then
                        GeneralFunctions.Oude = Microsoft.VisualBasic.Right(XKenmerk, 2)
                        If Val(GeneralFunctions.Oude) < 28 Then
                            GeneralFunctions.Oude = Val(GeneralFunctions.Oude) + 1
                        Else
                            GeneralFunctions.Oude = Val(GeneralFunctions.Oude) - 1
                        End If
                        If Len(GeneralFunctions.Oude) = 1 Then GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
                        XKenmerk = Microsoft.VisualBasic.Left(XKenmerk, Len(XKenmerk) - 2) & GeneralFunctions.Oude
                        GeneralFunctions.Oude = ""
                    End If
                End If
            End If
            GeneralFunctions.Fase = 6501
            Dim c As Integer = Microsoft.VisualBasic.InStr(XKenmerk, "LA")
            If c > 0 Then
                If LaPaKeuze = "72" Then
                    XKenmerk = XKenmerk.Substring(0, c - 1) & "TKPREC" & GeneralFunctions.WgNr & XKenmerk.Substring(c + 1)
                ElseIf LaPaKeuze = "73" Then
                    XKenmerk = XKenmerk.Substring(0, c - 1) & "TKPBAK" & GeneralFunctions.WgNr & XKenmerk.Substring(c + 1)
                End If
            End If
            GeneralFunctions.Fase = 651
            GeneralFunctions.ErBnaam = PadNaam & " naar " & GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XKenmerk & ".xml"
            ' The copy goes to the employer folder under Pad rather than to a chosen output
            ' folder; for a new return XLHmaken runs only after this copy.
            FileCopy(PadNaam, GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XKenmerk & ".xml")
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fout = 0
            GeneralFunctions.Oude = "niet meer"
            If VanHist = False Then Call XLHmaken() 'Moet anders xml niet goed gemaakt.
            GeneralFunctions.Fase = 959
            Call GeneralFunctions.Pause(1)

            'ENCRYPTED KOPIE MAKEN
            PAd = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\"
            ' PAd and FNm name the copy just made, which is the file that gets encrypted.
            FNm = XKenmerk & ".xml"
            GeneralFunctions.ErBnaam = "Crypt=" & PAd & FNm
            GeneralFunctions.Fase = 961
            ' A True result is taken as success. In that case the file of the same name with the
            ' lhcrypt. prefix in the same folder is attached, and the plain copy is deleted, with
            ' any error from the delete ignored.
            EncryptError = LogiSal.lhCryptor.RobsCrypt(PAd, FNm, False, "ENCRYPTION_KEY_PLACEHOLDER")

            GeneralFunctions.Fase = 962
            If EncryptError = True Then
                GeneralFunctions.Fase = 963
                GeneralFunctions.Oude = ""
                PadNaam = PAd & "lhcrypt." & FNm
                Try
                    Kill(GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XKenmerk & ".xml")
                Catch ex As Exception
                End Try

            Else
                ' On failure the user is told and the plain copy is attached instead; Windows
                ' paths ignore case, so the .XML spelling still finds the file.
                GeneralFunctions.Fase = 964
                MessKop = "LogiSal Encrypting"
                MessBody = "Versleutelen niet gelukt van: " & PAd & FNm
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK)
                PadNaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XKenmerk & ".XML"
            End If
            ' One mail record is built with the reference as subject and the attachment checked by
            ' CheckBijlages. The list is written with the Mailen option under the user's login
            ' name, and the helper executable in Pad is then started with that same login name as
            ' its argument.
            Dim LstMailGegevens As New List(Of objMailGegevens)
            Dim obj As New objMailGegevens
            GeneralFunctions.Fase = 10
            GeneralFunctions.ErBnaam = PadNaam
            obj.Email = "loonaangifte@payroll-mail.example"
            obj.Onderwerp = XKenmerk
            obj.BodyTekst = "Bijgaand uw " & XKenmerk.ToLower
            obj.listAttachments.Add(PadNaam)
            obj.CheckBijlages()
            LstMailGegevens.Add(obj)
            obj.WriteFile(LstMailGegevens, objMailGegevens.eOptie.Mailen, GeneralFunctions.gebruiker.loginNaam)

            GeneralFunctions.Fase = 30
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "LogiMail.exe"
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)
            GeneralFunctions.Fase = 972
            Call KnoppenZien()
            GeneralFunctions.Fase = 973
        Catch ex As Exception
            GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdXmlLIS_Click"
            Call GeneralFunctions.ErPres()
        End Try
    End Sub
    '=======================================================================================================================================
    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        ' Closes the step according to the state flags, tested in this order: history view,
        ' cumulative run, XML made, then fatal, suspected or count errors. SjowLevNiet is set
        ' False only when an XML was made and True on every error path, and AlleVarLeeg is called
        ' after Close in those branches.
        Try
            If ModLA.JopBel = True Then 'Vanuit LogiPoort_Bapi aangeroepen.
                Me.Close()
                Exit Sub
            End If
            ' From history, the history form is shown again before this form closes.
            If VanHist = True Then 'Kan alleen effect hebben als die wordt aangeroepen vanuit FrmCrHist/ FrmHist
                My.Forms.FrmHist.Show()
                Me.Close()
            ElseIf CumulatiefLA = True Then
                ' A cumulative run quits the whole application instead of returning to a previous
                ' step.
                GeneralFunctions.QuitApplication()
            ElseIf LaXmlGemaakt = True Then
                SjowLevNiet = False
                Me.Close()
                AlleVarLeeg()
            ElseIf FataalFout = True Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg() 'Er worden geen bestanden in de opslagdirectory opgeslagen.
            ElseIf VermoedFout = True Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg() 'Na goedkeurng LP Bapi worden er wel bestanden in de opslagdirectory opgeslagen.
            ElseIf TellingFout = True Then
                SjowLevNiet = True
                Me.Close()
                AlleVarLeeg() 'Na goedkeurng LP Bapi worden er wel bestanden in de opslagdirectory opgeslagen.
            Else
                ' With none of the flags set, no return was made, so the user must confirm. No
                ' keeps the form open. Yes clears the error flags, calls SchrijfOpenModuleFix with
                ' False and the module name joined to the login name, then quits the application.
                GeneralFunctions.Oude = "U heeft geen loonaangifte gemaakt. "
                GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Als u wel een loonaangifte wilt maken dan klikt u op de knop XML."
                GeneralFunctions.Oude = GeneralFunctions.Oude & vbCr
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Wilt u afsluiten zonder een LA te maken?"
                MessKop = "Geen LA gemaakt"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then Exit Sub
                SjowLevNiet = True
                If FataalFout = True Then SjowLevNiet = True
                VermoedFout = False : FataalFout = False
                GeneralFunctions.SchrijfOpenModuleFix(False, "LoonAangifte" & GeneralFunctions.gebruiker.loginNaam)
                GeneralFunctions.QuitApplication() 'dit kan niet vanuit LogiPoort worden aangeroepen.
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LA(dn) - FrmPrLa - CmdEinde_Click"
            Call GeneralFunctions.ErPres()
        End Try
    End Sub
    '========================================================================================================================================
End Class
