' Drives the LogiZip screens end to end and checks their effect on disk. Each test builds a fresh
' program folder with Opzet, runs the form actions inside MetAntwoord with a chosen dialog answer,
' and then inspects the zips, the folders under Pad and the texts collected in Beantwoord.
' Zipping, copying, unzipping, restoring and PDF removal share the static LogiZipGeneral and
' instellingen state, so each test resets it first. The restore tests build their zip with
' ZipEnWijzig and open it through Unzip, which is why those two helpers must run in that order.
Imports System.Diagnostics
Imports System.Reflection
Imports C1.C1Zip
Imports LS_LogiZip

''' <summary>
''' LogiZip (019) via zijn eigen vensters: zippen, kopiëren, terugzetten en opschonen van de mappen Pad\NNN.
''' </summary>
Public Class LSLogiZipTests
    ''' <summary>
    ''' Reaches the non-public instance method ActieIsZippen, which the tests call directly instead
    ''' of going through a button.
    ''' </summary>
    Private Const Vlag As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Pad met werkgevers 001 en 002 (elk twee bestanden) en een lege bestemmingsmap, die teruggegeven wordt.</summary>
    Private Shared Function Opzet() As String
        ' The later reads through Pad expect the same files written here, such as "wg 001" in
        ' 001/001wg.dat.
        Dim map = NieuwePad()
        ' Employer order in this list fixes the list indexes used below: index 0 is 001 and index
        ' 1 is 002.
        File.WriteAllLines(map & "dexwg.kop", {"""001 Bakker""", """002 Garage"""})
        ' A loose fix file in the program folder, used to check that copying takes fix files
        ' along.
        File.WriteAllText(map & "algperc.fix", "fix")
        For Each nr In {"001", "002"}
            Directory.CreateDirectory(map & nr)
            File.WriteAllText(map & nr & "/" & nr & "wg.dat", "wg " & nr)
            File.WriteAllText(map & nr & "/" & nr & "emdex.dat", "emdex " & nr)
        Next
        Dim doel = map & "doel\"
        Directory.CreateDirectory(doel)
        ' Button-driven flows take their destination from copieerAdres, so this points them at the
        ' empty doel folder.
        instellingen.copieerAdres = doel
        ' ErIsTerugGezet and Beantwoord are shared, so leftovers from an earlier test would
        ' otherwise change the outcome.
        LogiZipGeneral.ErIsTerugGezet = False
        Beantwoord.Clear()
        Return doel
    End Function

    ''' <summary>Opent frm_Copieren zoals het programma start en selecteert de gegeven regels.</summary>
    Private Shared Function Copieren(ParamArray regels() As Integer) As frm_Copieren
        Dim frm As New frm_Copieren
        ' Showing the form lets its load code fill lst_WerkGevers before rows are selected.
        frm.Show()
        For Each r In regels
            Veld(Of ListBox)(frm, "lst_WerkGevers").SetSelected(r, True)
        Next
        Return frm
    End Function

    Private Shared Function Zip(doel As String) As String
        ' Single throws when there are zero zips or more than one, so every zipping test must
        ' leave exactly one zip in doel.
        Return Directory.GetFiles(doel, "*.zip").Single
    End Function

    Private Shared Function Wachtwoord(zipPad As String, ww As String) As Boolean
        Dim z As New C1ZipFile
        z.Open(zipPad)
        z.Password = ww
        ' Returns True when the given password opens the first entry; passing Nothing therefore
        ' returns True only for a zip without a password.
        Return z.Entries(0).CheckPassword
    End Function

    <Fact>
    Public Sub ZipEenAdministratieMetWachtwoord()
        Dim doel = Opzet()
        MetAntwoord(Sub()
                        Dim frm = Copieren(0)
                        LogiZipGeneral.Bestemming = doel
                        ' Calls the zip action directly with the password "geheim", using the
                        ' Bestemming set just before it.
                        GetType(frm_Copieren).GetMethod("ActieIsZippen", Vlag).Invoke(frm, {"geheim", False})
                    End Sub)
        Dim z = Zip(doel)
        ' A single employer puts its number in the name, for example LogiSal001dd…-1234.zip.
        Assert.Matches("LogiSal001dd.*-\d{4}\.zip$", z)
        Assert.False(Wachtwoord(z, Nothing))
        Assert.True(Wachtwoord(z, "geheim"))
        Assert.Contains("Gezipt: ", String.Join("|", Beantwoord))
        ' The temporary TeZippenMap folders in Pad must be gone once zipping has finished.
        Assert.Empty(Directory.GetDirectories(Pad.TrimEnd("\"c), "TeZippenMap*"))
    End Sub

    <Fact>
    Public Sub ZipMeerdereAdministratiesViaKnopOnthoudtBestemming()
        Dim doel = Opzet()
        MetAntwoord(Sub() Veld(Of Button)(Copieren(0, 1), "cmd_ZipSelectie").PerformClick())
        Dim z = Zip(doel)
        ' With two employers selected the name holds no employer number, only LogiSaldd.
        Assert.Contains("LogiSaldd", z)
        Dim z1 As New C1ZipFile
        z1.Open(z)
        ' Entries keep their employer folder as a relative path, so the restore can put each one
        ' back under its own NNN folder.
        Assert.Equal({"001/001emdex.dat", "001/001wg.dat", "002/002emdex.dat", "002/002wg.dat"}, z1.Entries.Select(Function(e) e.FileName).OrderBy(Function(n) n))
        Assert.True(Wachtwoord(z, Nothing))
        ' The chosen destination is still held in copieerAdres after the button run.
        Assert.StartsWith(doel, instellingen.copieerAdres)
    End Sub

    <Fact>
    Public Sub ZipVoorHelpdeskHeeftWachtwoord()
        Dim doel = Opzet()
        MetAntwoord(Sub() Veld(Of Button)(Copieren(1), "btnZipHelpdesk").PerformClick())
        Dim z = Zip(doel)
        Assert.Contains("LogiSal002dd", z)
        Assert.False(Wachtwoord(z, Nothing))
        ' The helpdesk zip of 002 is encrypted, and the message shown says who knows the password.
        Assert.Contains("alleen Renvofen kent", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub KopieerSelectieEnFixBestanden()
        Dim doel = Opzet()
        MetAntwoord(Sub()
                        Dim frm = Copieren(1)
                        ' Switching to copy mode makes the same button copy instead of zip.
                        Veld(Of RadioButton)(frm, "rdb_Kopieer").Checked = True
                        Veld(Of Button)(frm, "cmd_ZipSelectie").PerformClick()
                    End Sub)
        Assert.Equal("wg 002", File.ReadAllText(doel & "002/002wg.dat"))
        Assert.True(File.Exists(doel & "algperc.fix"))
        ' Only the selected 002 is copied; 001 is left out and no zip is made.
        Assert.False(Directory.Exists(doel & "001"))
        Assert.Empty(Directory.GetFiles(doel, "*.zip"))
    End Sub

    <Fact>
    Public Sub ProgrammamapAlsBestemmingGeweigerd()
        Opzet()
        ' Choosing the program folder itself as the destination must be refused before any zip is
        ' written.
        instellingen.copieerAdres = Pad
        MetAntwoord(Sub() Veld(Of Button)(Copieren(0), "cmd_ZipSelectie").PerformClick())
        Assert.Contains("U mag de map van LogiSal zelf niet selecteren", String.Join("|", Beantwoord))
        Assert.Empty(Directory.GetFiles(Pad.TrimEnd("\"c), "*.zip"))
    End Sub

    <Fact>
    Public Sub ProgrammamapGeweigerdAlsPadOpSchuineStreepEindigt()
        Opzet()
        ' Pad now ends in "/" while copieerAdres has no separator, so the refusal must not depend
        ' on the trailing separator.
        Pad = Pad.TrimEnd("\"c) & "/"
        instellingen.copieerAdres = Pad.TrimEnd("/"c)
        MetAntwoord(Sub() Veld(Of Button)(Copieren(0), "cmd_ZipSelectie").PerformClick())
        Assert.Contains("U mag de map van LogiSal zelf niet selecteren", String.Join("|", Beantwoord))
    End Sub

    ''' <summary>Zipt 001 en 002 zonder wachtwoord en wijzigt daarna 001; geeft de zip.</summary>
    Private Shared Function ZipEnWijzig(doel As String, Optional ww As String = "") As String
        MetAntwoord(Sub()
                        Dim frm = Copieren(0, 1)
                        LogiZipGeneral.Bestemming = doel
                        GetType(frm_Copieren).GetMethod("ActieIsZippen", Vlag).Invoke(frm, {ww, False})
                    End Sub)
        ' After zipping, 001 is changed and gets an extra file and 002 is removed, so a restore
        ' shows clearly in the file contents.
        File.WriteAllText(Pad & "001/001wg.dat", "gewijzigd")
        File.WriteAllText(Pad & "001/nieuw.dat", "nieuw")
        Directory.Delete(Pad & "002", True)
        ' Clearing here leaves only the messages from the later unzip for the asserts.
        Beantwoord.Clear()
        Return Zip(doel)
    End Function

    Private Shared Sub Unzip(antwoord As DialogResult)
        MetAntwoord(Sub()
                        Dim frm As New frm_Unzip
                        frm.Show()
                        ' Takes the first zip in the list and both administrations in it; antwoord
                        ' answers every question the unzip asks.
                        Veld(Of ListBox)(frm, "lst_ZipBestanden").SelectedIndex = 0
                        Dim adm = Veld(Of ListBox)(frm, "lst_Administraties")
                        adm.SetSelected(0, True)
                        adm.SetSelected(1, True)
                        Veld(Of Button)(frm, "cmd_Unzip").PerformClick()
                    End Sub, antwoord)
    End Sub

    <Fact>
    Public Sub UnzipZetMeerdereAdministratiesTerug()
        ZipEnWijzig(Opzet())
        Unzip(DialogResult.Yes)
        Assert.Equal("wg 001", File.ReadAllText(Pad & "001/001wg.dat"))
        ' nieuw.dat disappears, so an existing folder is replaced and not merged with the zip's
        ' contents.
        Assert.False(File.Exists(Pad & "001/nieuw.dat"))
        ' 002 no longer existed and comes back from the zip.
        Assert.Equal("emdex 002", File.ReadAllText(Pad & "002/002emdex.dat"))
        Assert.True(LogiZipGeneral.ErIsTerugGezet)
        ' After a restore the program announces that reorganising will follow.
        Assert.Contains("Daarna wordt reorganiseren gestart", String.Join("|", Beantwoord))
    End Sub

    <Fact>
    Public Sub UnzipBestaandeMapNietAkkoordBlijftStaan()
        ZipEnWijzig(Opzet())
        ' Refusing to overwrite keeps the changed 001 with nieuw.dat.
        Unzip(DialogResult.No)
        Assert.Equal("gewijzigd", File.ReadAllText(Pad & "001/001wg.dat"))
        Assert.True(File.Exists(Pad & "001/nieuw.dat"))
        ' 002 is still restored with No, because only folders that already exist need
        ' confirmation.
        Assert.Equal("wg 002", File.ReadAllText(Pad & "002/002wg.dat"))
    End Sub

    <Fact>
    Public Sub UnzipZonderWachtwoordLuktNiet()
        ZipEnWijzig(Opzet(), "geheim")
        ' The zip has a password and none is entered, so nothing may change: 001 stays changed and
        ' 002 stays absent.
        Unzip(DialogResult.OK)
        Assert.Contains("Wachtwoord niet correct", String.Join("|", Beantwoord))
        Assert.Equal("gewijzigd", File.ReadAllText(Pad & "001/001wg.dat"))
        Assert.False(Directory.Exists(Pad & "002"))
    End Sub

    <Fact>
    Public Sub NietGezipteKopieTerugzetten()
        Dim doel = Opzet()
        ' A plain copy in doel\001, without a zip, to restore with frm_CopierenTerug.
        Directory.CreateDirectory(doel & "001")
        File.WriteAllText(doel & "001/001wg.dat", "kopie")
        File.WriteAllText(Pad & "001/nieuw.dat", "nieuw")
        MetAntwoord(Sub()
                        Dim frm As New frm_CopierenTerug
                        frm.Show()
                        Dim adm = Veld(Of ListBox)(frm, "lst_Administraties")
                        ' Only 001 has a copy in doel, so only 001 is offered.
                        Assert.Equal({"001"}, adm.Items.Cast(Of String))
                        adm.SetSelected(0, True)
                        Veld(Of Button)(frm, "cmd_Terugzetten").PerformClick()
                    End Sub, DialogResult.Yes)
        ' Pad\001 held 001wg.dat, 001emdex.dat and nieuw.dat; afterwards it holds only the copied
        ' 001wg.dat, because the folder is replaced as a whole.
        Assert.Equal({"001wg.dat"}, Directory.GetFiles(Pad & "001").Select(Function(f) Path.GetFileName(f)))
        Assert.Equal("kopie", File.ReadAllText(Pad & "001/001wg.dat"))
        Assert.True(LogiZipGeneral.ErIsTerugGezet)
    End Sub

    <Fact>
    Public Sub OpschonenVerwijdertPdfsVanDeAdministratie()
        Opzet()
        File.WriteAllText(Pad & "001/LMail1.pdf", "pdf")
        File.WriteAllText(Pad & "001/slip.pdf", "pdf")
        File.WriteAllText(Pad & "002/ander.pdf", "pdf")
        ' Only the selected employer 001 is cleaned.
        MetAntwoord(Sub() Veld(Of Button)(Copieren(0), "BtnRemovePDF").PerformClick())
        Assert.Empty(Directory.GetFiles(Pad & "001", "*.pdf"))
        Assert.True(File.Exists(Pad & "001/001wg.dat"))
        Assert.True(File.Exists(Pad & "002/ander.pdf"))
        ' The two PDFs in 001 are counted; ander.pdf in 002 is neither counted nor removed.
        Assert.Contains("Er zijn 2 PDF bestanden verwijderd.", String.Join("|", Beantwoord))
    End Sub

    ''' <summary>Een instell.exe in Pad die noteert waarmee hij gestart is.</summary>
    Private Shared Sub Instell()
        ' A shell script with the expected program name that writes its arguments to a file named
        ' gestart beside it, so the test can see whether it was started and with what.
        File.WriteAllText(Pad & "instell.exe", "#!/bin/sh" & vbLf & "echo ""$@"" > ""$(dirname ""$0"")/gestart""" & vbLf)
        ' The script needs the execute bit, which only chmod gives it.
        Process.Start("chmod", "+x " & Pad.TrimEnd("\"c) & "/instell.exe").WaitForExit()
    End Sub

    <Fact>
    Public Sub NaTerugzettenStartSluitenDeReorganisatie()
        Opzet()
        Instell()
        gebruiker.loginNaam = "jan"
        MetAntwoord(Sub()
                        Dim frm = Copieren()
                        ' Closing after a restore must trigger the reorganisation.
                        LogiZipGeneral.ErIsTerugGezet = True
                        frm.Close()
                    End Sub)
        ' Line index 13 of instel.kop gets the VanJaarX marker, and the flag is reset.
        Assert.Equal("""VanJaarX""", File.ReadAllLines(Pad & "instel.kop")(13))
        Assert.False(LogiZipGeneral.ErIsTerugGezet)
        ' The script is started without waiting for it, so the test pauses before reading gestart;
        ' the login name "jan" must come through as its argument.
        Threading.Thread.Sleep(1000)
        Assert.Equal("jan", File.ReadAllText(Pad & "gestart").Trim)
    End Sub

    <Fact>
    Public Sub ZonderTerugzettenGeenReorganisatie()
        Opzet()
        Instell()
        MetAntwoord(Sub() Copieren().Close())
        ' Without a restore, line index 13 stays an empty quoted field and nothing is started.
        Assert.Equal("""""", File.ReadAllLines(Pad & "instel.kop")(13))
        Threading.Thread.Sleep(1000)
        Assert.False(File.Exists(Pad & "gestart"))
    End Sub

    <Fact>
    Public Sub UnzipVanZipZonderAdministratiemappenMeldtDat()
        Dim doel = Opzet()
        Directory.CreateDirectory(doel & "foto")
        File.WriteAllText(doel & "foto/a.jpg", "foto")
        Dim z As New C1ZipFile
        z.Create(doel & "ander.zip")
        ' Stores a.jpg under the foto folder, so the zip holds no NNN administration folder.
        z.Entries.Add(doel & "foto/a.jpg", 1)
        MetAntwoord(Sub()
                        Dim frm As New frm_Unzip
                        frm.Show()
                        Veld(Of ListBox)(frm, "lst_ZipBestanden").SelectedIndex = 0
                        Veld(Of ListBox)(frm, "lst_Administraties").SetSelected(0, True)
                        Veld(Of Button)(frm, "cmd_Unzip").PerformClick()
                    End Sub)
        ' Unzipping such a zip must stop with a message instead of restoring anything.
        Assert.Contains("Dit lijkt geen zip met SelnoDor mappen", String.Join("|", Beantwoord))
    End Sub
End Class
