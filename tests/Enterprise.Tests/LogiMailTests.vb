' Tests the mail form end to end. Each test writes mail.fix and the input files the form reads
' into a fresh folder, then opens frm_Mail in a mode and clicks its buttons inside MetAntwoord.
' Results are checked from outside the form: messages in the SMTP server's log, .eml files from
' the mail program, files deleted or rewritten, and the texts collected in Beantwoord. Private
' fields and methods are reached by reflection through Vlag. Each message is found by a unique
' Kenmerk placed in its subject or body, so tests sharing one log don't see each other's mail.
Imports System.Reflection
Imports LS_LogiMail

''' <summary>
''' LogiMail (012) via zijn eigen venster: de mail gaat naar de SMTP-server op 127.0.0.1:2626 (aiosmtpd, die elk
''' ontvangen bericht in /tmp/smtp.log zet), het mailprogramma is de Outlook-vervanger.
''' </summary>
Public Class LogiMailTests
    ''' <summary>
    ''' Includes NonPublic so reflection reaches the form's private fields and methods, such as
    ''' cmdLine and VerwijderGebruikteBestanden.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' Finds the method by name only. An overloaded name would make GetMethod throw, and a missing
    ''' one makes the Invoke call fail on Nothing.
    ''' </summary>
    Private Shared Function Roep(obj As Object, naam As String, ParamArray args() As Object) As Object
        Return obj.GetType.GetMethod(naam, Vlag).Invoke(obj, args)
    End Function

    ''' <summary>Pad met mail.fix naar de server op 127.0.0.1 (poort 2626, of 25 waar niemand luistert).</summary>
    Private Shared Function Opzet(Optional poortIndex As String = "3") As String
        ' Files are named by plain concatenation, so the folder from NieuwePad must end in a path
        ' separator.
        Dim map = NieuwePad()
        ' The login name "jan" is why the input files end in "jan", as in emeeljan.txt and
        ' LogiMailLajan.tmp.
        gebruiker.loginNaam = "jan"
        ' The fourth line holds sender address and name separated by ";". The sixth holds the port
        ' index, and the tests treat "3" as 2626 (see the assert after cmd_Einde).
        File.WriteAllText(map & "mail.fix", "127.0.0.1" & vbLf & vbLf & vbLf & "loon@example.nl;Loonbureau" & vbLf & vbLf & poortIndex & vbLf & "000" & vbLf & "VEILIG")
        ' Clears the answers from earlier tests so the Assert.Contains checks on Beantwoord only
        ' see this test's dialogs.
        Beantwoord.Clear()
        Return map
    End Function

    ''' <summary>Opent frm_Mail zoals het programma, in de gegeven modus.</summary>
    Private Shared Function OpenMail(Optional modus As String = "") As frm_Mail
        Dim frm As New frm_Mail
        ' Set before Show so the mode is in place when the form's Load runs. The empty default is
        ' the single-mail mode that reads emeeljan.txt.
        frm.GetType.GetField("cmdLine", Vlag).SetValue(frm, modus)
        frm.Show()
        Return frm
    End Function

    ''' <summary>Het bericht dat de SMTP-server ontving met dit kenmerk, of "".</summary>
    Private Shared Function Ontvangen(kenmerk As String) As String
        ' Polls for up to 50 × 200 ms, about 10 seconds, because the server writes the log after
        ' the send returns. A message that never arrives therefore costs the full wait.
        For i = 1 To 50
            Dim log = ""
            If File.Exists("/tmp/smtp.log") Then
                ' FileShare.ReadWrite lets the log be read while the server still has it open for
                ' writing.
                Using sr As New StreamReader(New FileStream("/tmp/smtp.log", FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    log = sr.ReadToEnd
                End Using
            End If
            ' Splits the log at the marker before each message and takes the first piece with the
            ' kenmerk. Text before the first marker is searched too.
            Dim bericht = log.Split({"---------- MESSAGE FOLLOWS"}, StringSplitOptions.None).FirstOrDefault(Function(b) b.Contains(kenmerk))
            If bericht IsNot Nothing Then Return bericht
            Threading.Thread.Sleep(200)
        Next
        Return ""
    End Function

    ''' <summary>Zonder de letter f: pdftotext geeft "ff" in een afdruk als ligatuur terug.</summary>
    Private Shared Function Kenmerk() As String
        ' Ten hex digits of a new GUID after a "T". For example, "3fa85f6457…" becomes
        ' "T3ga85g6457", and the same call never repeats within a run.
        Return "T" & Guid.NewGuid.ToString("N").Substring(0, 10).Replace("f", "g")
    End Function

    <Fact>
    Public Sub EnkeleMailMetBijlageGaatViaSmtp()
        Dim map = Opzet()
        Dim k = Kenmerk()
        File.WriteAllText(map & "LMail1.pdf", "bijlage een")
        File.WriteAllText(map & "LMail2.pdf", "bijlage twee")
        ' Line order in emeeljan.txt: recipient, subject, body, then one attachment path per
        ' remaining line.
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & k & vbLf & "Zie de bijlage." & vbLf & map & "LMail1.pdf" & vbLf & map & "LMail2.pdf")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        Dim lijst = Veld(Of ListView)(frm, "lsv_Bijlages")
                        Assert.Equal(2, lijst.Items.Count)
                        ' Removes the second attachment before sending, so only LMail1.pdf may
                        ' travel.
                        lijst.Items(1).Selected = True
                        Veld(Of Button)(frm, "cmd_Verwijder").PerformClick()
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                    End Sub, DialogResult.Yes)
        Dim bericht = Ontvangen(k)
        Assert.Contains("To: klant@example.nl", bericht)
        Assert.Contains("Zie de bijlage.", bericht)
        Assert.Contains("filename=LMail1.pdf", bericht)
        ' Attachments are base64-encoded in the MIME body, so the content is checked in that form.
        ' The removed one must be absent.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("bijlage een")), bericht)
        Assert.DoesNotContain(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("bijlage twee")), bericht)
        ' After a successful send, the sent attachment and emeeljan.txt are deleted and the
        ' removed attachment stays.
        Assert.False(File.Exists(map & "LMail1.pdf"))
        Assert.True(File.Exists(map & "LMail2.pdf"))
        Assert.False(File.Exists(map & "emeeljan.txt"))
    End Sub

    <Fact>
    Public Sub EnkeleMailViaMailprogrammaEnAndersViaMailto()
        Dim map = Opzet()
        Dim k = Kenmerk()
        File.WriteAllText(map & "LMail1.pdf", "bijlage")
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & k & vbLf & "Tekst" & vbLf & map & "LMail1.pdf")
        MetAntwoord(Sub() Veld(Of Button)(OpenMail(), "cmd_MailLokaal").PerformClick())
        ' The mail program writes .eml files to the Outlook folder next to the test binaries.
        ' Single requires exactly one file with this kenmerk.
        Dim eml = Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outlook"), "*.eml").Select(Function(f) File.ReadAllText(f)).Single(Function(t) t.Contains(k))
        Assert.Contains("To: klant@example.nl", eml)
        Assert.Contains("filename=LMail1.pdf", eml)

        ' Weigert het mailprogramma (de bijlage is weg), dan gaat de mail als mailto:-link naar Process.Start (fase 70).
        File.Delete(map & "LMail1.pdf")
        MetAntwoord(Sub() Veld(Of Button)(OpenMail(), "cmd_MailLokaal").PerformClick())
        Assert.Contains(Beantwoord, Function(b) b.StartsWith("E-mail mislukt"))
        Assert.True(Fase >= 70)
    End Sub

    <Fact>
    Public Sub SerieLoonaangiftesElkNaarEigenAdresEnVlagTerug()
        Dim map = Opzet()
        Dim k = Kenmerk()
        ' Fields: sent flag; subject part; date; employee; payment reference; amount; address.
        ' Smit has amount 0 and no address, so only Bakker can be sent.
        File.WriteAllText(map & "LogiMailLajan.tmp", "0;" & k & ";28-02-2026;001 Bakker;1234;100,00;bakker@example.nl" & vbLf &
                                                     "0;" & k & ";28-02-2026;002 Smit;5678;0;")
        Dim log = ""
        MetAntwoord(Sub()
                        Dim frm = OpenMail("SERIELA")
                        Assert.Equal(2, Veld(Of ListView)(frm, "lsv_Bijlages").Items.Count)
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                        ' The log form is opened by the send and read here before MetAntwoord
                        ' returns.
                        log = Veld(Of TextBox)(Application.OpenForms.OfType(Of frm_MailLog).Single, "txt_Log").Text
                    End Sub)
        Dim bericht = Ontvangen(k)
        Assert.Contains("Subject: Loonaangifte " & k & " - 001 Bakker", bericht)
        Assert.Contains("To: bakker@example.nl", bericht)
        Assert.Contains("Betaalkenmerk 1234", bericht)
        Assert.Contains("Bedrag Euro 100,00.--", bericht)
        Assert.Contains("FOUT Wg: 002 Smit Geen e-mailadres", log)
        Assert.Contains("Totaal mails niet verstuurd: 1", log)
        ' The file is rewritten with flag 1 for the sent record, while the failed one keeps 0 for
        ' a later run.
        Dim regels = File.ReadAllLines(map & "LogiMailLajan.tmp")
        Assert.StartsWith("1;", regels(0))
        Assert.StartsWith("0;", regels(1))
    End Sub

    <Theory>
    <InlineData("SERIEPRINTENSLIPS", "LogiMailSlipFilesjan.tmp", "Salarisspecificatie ")>
    <InlineData("SERIEPRINTENKOSTPRIJS", "LogiMailKostPrijsjan.tmp", "Kostprijsspecificatie ")>
    <InlineData("SERIEJO", "LogiMailJojan.tmp", "Jaaropgaaf ")>
    Public Sub SerieMetBijlagePerWerknemerEnOpruimen(modus As String, lijst As String, onderwerp As String)
        Dim map = Opzet()
        Dim k = Kenmerk()
        ' The list file stores the path with backslashes while the file exists at the
        ' forward-slash path, so the form must map one to the other to find it.
        Dim bijlage = map & "001\" & k & ".pdf"
        Directory.CreateDirectory(map & "001")
        File.WriteAllText(bijlage.Replace("\", "/"), "slip")
        ' SERIEJO records have no employee-number field. The other two modes put "001" before the
        ' address.
        File.WriteAllText(map & lijst, If(modus = "SERIEJO", "0;Jansen;" & bijlage & ";jansen@example.nl", "0;Jansen;" & bijlage & ";001;jansen@example.nl"))
        MetAntwoord(Sub()
                        Dim frm = OpenMail(modus)
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                        ' Cleanup is called directly, and afterwards both the list and the sent
                        ' PDF must be gone.
                        Roep(frm, "VerwijderGebruikteBestanden", modus)
                    End Sub, DialogResult.Yes)
        Dim bericht = Ontvangen(k)
        Assert.Contains("Subject: " & onderwerp & k & ".pdf", bericht)
        Assert.Contains("To: jansen@example.nl", bericht)
        Assert.Contains("filename=" & k & ".pdf", bericht)
        Assert.False(File.Exists(map & lijst))
        Assert.False(File.Exists(bijlage.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub AlVerstuurdeMailsAlleenOpnieuwAlsGevraagd()
        Dim map = Opzet()
        Dim k = Kenmerk()
        ' Record A is already flagged 1. Answering No to the resend question must send only B.
        File.WriteAllText(map & "LogiMailLajan.tmp", "1;" & k & "A;28-02-2026;001 Bakker;1;10;bakker@example.nl" & vbLf &
                                                     "0;" & k & "B;28-02-2026;002 Smit;2;20;smit@example.nl")
        MetAntwoord(Sub() Veld(Of Button)(OpenMail("SERIELA"), "cmd_SmtpSend").PerformClick(), DialogResult.No)
        Assert.Contains("Subject: Loonaangifte " & k & "B", Ontvangen(k & "B"))
        ' Returns "" only after the full polling wait, which proves A was not resent.
        Assert.Equal("", Ontvangen(k & "A"))
    End Sub

    <Fact>
    Public Sub InstellingenBewaardBijEindeEnGebruiktBijVolgendeVerzending()
        ' Index "0" makes the first send fail. Port, sender and authentication are then changed
        ' and saved by cmd_Einde.
        Dim map = Opzet("0")
        Dim k = Kenmerk()
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & k & vbLf & "Tekst")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                        Veld(Of ListBox)(frm, "lst_Poorten").SelectedItem = "2626"
                        Veld(Of TextBox)(frm, "txt_AfzEmail").Text = "salaris@example.nl"
                        Veld(Of CheckBox)(frm, "chk_Authenticatie").Checked = False
                        Veld(Of Button)(frm, "cmd_Einde").PerformClick()
                    End Sub)
        Assert.Contains(Beantwoord, Function(b) b.StartsWith("Fout in verzenden mail"))
        Assert.Equal("", Ontvangen(k))
        Dim mi As New objMailInstellingen
        ' Reads mail.fix back. Selecting "2626" is stored as index "3".
        mi.ReadFile()
        Assert.Equal("3", mi.poortIndex)
        Assert.Equal("salaris@example.nl", mi.afzender)

        ' A new form reads the saved settings, and this time the mail arrives with the new sender.
        MetAntwoord(Sub() Veld(Of Button)(OpenMail(), "cmd_SmtpSend").PerformClick())
        Assert.Contains("From: ""Loonbureau"" <salaris@example.nl>", Ontvangen(k))
    End Sub

    <Fact>
    Public Sub ZonderGeldigeAfzenderOfOntvangerGeenVerzending()
        Dim map = Opzet()
        Dim k = Kenmerk()
        File.WriteAllText(map & "emeeljan.txt", "klant-zonder-apenstaart" & vbLf & k & vbLf & "Tekst")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                        Veld(Of TextBox)(frm, "txt_AfzEmail").Text = "u@uwbedrijf.nl"
                        Veld(Of TextBox)(frm, "txt_Aan").Text = "klant@example.nl"
                        Veld(Of Button)(frm, "cmd_SmtpSend").PerformClick()
                    End Sub)
        Assert.Contains(Beantwoord, Function(b) b.StartsWith("LogiSal Mail"))
        Assert.Equal("", Ontvangen(k))
    End Sub

    <Fact>
    Public Sub MailLogWordtGeprint()
        NieuwePad()
        ' Set before the print form opens. The test relies on this value being present.
        instellingen.KnoppenHoofdmenu = "/H100/KNO4194304/"
        Dim k = Kenmerk()
        Dim pdfMap = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' One second of margin so a PDF written right at the start still passes the timestamp
        ' filter.
        Dim start = Date.Now.AddSeconds(-1)
        MetAntwoord(Sub()
                        Dim frm As New frm_MailLogPrint With {.SetDataToPrint = "Wg: 001 Bakker mail verstuurd " & k}
                        frm.Show()
                        Veld(Of Button)(frm, "cmd_Print").PerformClick()
                    End Sub)
        Dim tekst = ""
        ' Polls the PDF folder for up to 60 × 0.5 s. Each new PDF goes through pdftotext to
        ' stdout, and only text containing the kenmerk counts.
        For i = 1 To 60
            Threading.Thread.Sleep(500)
            For Each pdf In If(Directory.Exists(pdfMap), Directory.GetFiles(pdfMap, "*.pdf"), {}).Where(Function(f) File.GetLastWriteTime(f) > start)
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t = p.StandardOutput.ReadToEnd
                p.WaitForExit()
                If t.Contains(k) Then tekst = t
            Next
            If tekst <> "" Then Exit For
        Next
        Assert.Contains("Checklist mailen salarisspecificaties", tekst)
    End Sub

    <Fact>
    Public Sub SerieMailDieNietVerzondenKanWordtGeteld()
        Dim map = Opzet("0")
        ' Port index "0" makes the single send fail, so it must be counted as not sent.
        File.WriteAllText(map & "LogiMailLajan.tmp", "0;Jan;28-02-2026;001 Bakker;1234;100,00;bakker@example.nl")
        Dim log = ""
        MetAntwoord(Sub()
                        Veld(Of Button)(OpenMail("SERIELA"), "cmd_SmtpSend").PerformClick()
                        log = Veld(Of TextBox)(Application.OpenForms.OfType(Of frm_MailLog).Single, "txt_Log").Text
                    End Sub)
        Assert.Contains("FOUT Wg: 001 Bakker", log)
        Assert.Contains("Totaal mails niet verstuurd: 1", log)
    End Sub

    <Fact>
    Public Sub EindeBewaartAfzendernaamEnFouteAfzenderNiet()
        Dim map = Opzet()
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & "Onderwerp" & vbLf & "Tekst")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        Veld(Of TextBox)(frm, "txt_AfzNaam").Text = "Salarisadministratie"
                        Veld(Of TextBox)(frm, "txt_AfzEmail").Text = "geen-adres"
                        Veld(Of Button)(frm, "cmd_Einde").PerformClick()
                    End Sub)
        ' Line index 3 holds address;name. The new name is saved while the invalid address leaves
        ' the old one in place.
        Assert.Equal("loon@example.nl;Salarisadministratie", File.ReadAllLines(map & "mail.fix")(3))
    End Sub

    <Fact>
    Public Sub StandaardtekstTerugOverschrijftOpgeslagenTekstNiet()
        Dim map = Opzet()
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & "Onderwerp" & vbLf & "Tekst")
        File.WriteAllText(map & "mailtekst1.kop", "Vaste tekst een")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        ' Loading stored text 1 and then the default text 0 must not write the
                        ' default into mailtekst1.kop.
                        Veld(Of Button)(frm, "btn_T1").PerformClick()
                        Veld(Of Button)(frm, "btn_T0").PerformClick()
                        Veld(Of Button)(frm, "cmd_MailLokaal").PerformClick()
                    End Sub, DialogResult.Yes)
        Assert.Equal("Vaste tekst een", File.ReadAllText(map & "mailtekst1.kop"))
    End Sub

    <Fact>
    Public Sub MailtoLinkHeeftCcNaVraagtekenEnGecodeerdeTekst()
        Dim map = Opzet()
        File.WriteAllText(map & "emeeljan.txt", "klant@example.nl" & vbLf & "Loon & uren" & vbLf & "Tekst")
        MetAntwoord(Sub()
                        Dim frm = OpenMail()
                        Veld(Of TextBox)(frm, "txt_CC").Text = "kopie@example.nl"
                        ' Called directly so the mailto link goes to the process start without the
                        ' mail program being tried first.
                        Roep(frm, "MailViaProces")
                    End Sub)
        ' Spaces become %20, "&" %26, "/" %2F and "," %2C. The first parameter follows "?" and cc
        ' follows the subject.
        Assert.Contains(Beantwoord, Function(b) b.Contains("mailto:klant@example.nl?subject=Loon%20%26%20uren&cc=kopie@example.nl&body=Geachte%20heer%2Fmevrouw%2C"))
    End Sub
End Class
