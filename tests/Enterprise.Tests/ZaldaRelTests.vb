' The tests open the print/mail settings dialog and the about dialog the way the main menu does,
' inside a fresh folder from NieuwePad. They check the values the dialogs show, the way they react
' to edits, and what is written back to the settings files after closing.
Imports ZaldaRel

''' <summary>De twee dialogen van het hoofdmenu in ZaldaRel (003), zoals het hoofdmenu ze opent.</summary>
Public Class ZaldaRelTests
    <Fact>
    Public Sub PrinterEnMailInstellingenLezenRegelsEnBewaren()
        Dim map = NieuwePad()
        ' Line-based mail settings that the dialog reads when it opens. Under these values the
        ' port list starts on 2626, with StartTLS off.
        File.WriteAllText(map & "mail.fix", "127.0.0.1" & vbLf & vbLf & vbLf & "loon@example.nl;Loonbureau" & vbLf & vbLf & "3" & vbLf & "000" & vbLf & "VEILIG")
        instellingen.smtpMail = "SMTPMAIL"
        instellingen.printerNaam = "PDF"
        MetAntwoord(Sub()
                        Dim frm As New frm_PrinterInstellingen
                        frm.Show()
                        Dim poort = Veld(Of ListBox)(frm, "lst_Poorten")
                        Dim tls = Veld(Of CheckBox)(frm, "chk_SslUseStartTls")
                        Assert.Equal("2626", poort.SelectedItem)
                        Assert.False(tls.Checked)
                        Assert.True(Veld(Of CheckBox)(frm, "chk_EmailSmtp").Checked)
                        Assert.Equal("Standaard printer = PDF", Veld(Of Label)(frm, "lbl_Printer").Text)
                        ' Choosing port 587 switches StartTLS on.
                        poort.SelectedItem = "587"
                        Assert.True(tls.Checked)
                        ' Typing that server name makes the dialog pick port 465, switch StartTLS
                        ' off and switch authentication on.
                        Veld(Of TextBox)(frm, "txt_ServerNaam").Text = "smtp.gmail.com"
                        Assert.Equal("465", poort.SelectedItem)
                        Assert.False(tls.Checked)
                        Assert.True(Veld(Of CheckBox)(frm, "chk_Authenticatie").Checked)
                        Veld(Of TextBox)(frm, "txt_EmailAfzenderDisplayName").Text = "Salarissen"
                        ' Closing the dialog saves both settings objects; the fresh ReadFile calls
                        ' below prove what reached disk, including port index "2".
                        frm.Close()
                    End Sub)
        Dim mi As New objMailInstellingen
        mi.ReadFile()
        Assert.Equal("smtp.gmail.com", mi.smtpServer)
        Assert.Equal("2", mi.poortIndex)
        Assert.True(mi.authenticatie)
        Assert.Equal("Salarissen", mi.afzenderDisplayName)
        Dim gelezen As New objInstellingen
        gelezen.ReadFile()
        Assert.Equal("SMTPMAIL", gelezen.smtpMail)
        Assert.Equal("PDF", gelezen.printerNaam)
    End Sub

    <Fact>
    Public Sub OverLogiSalToontVersieMapEnBibliotheken()
        Dim map = NieuwePad()
        ' The data-classes assembly is copied under that file name so the about dialog finds it in
        ' Pad and lists it in the third slot.
        File.Copy(GetType(objUser).Assembly.Location, map & "LogiSalDataClasses.dll")
        instellingen.multiUser = "199959"
        instellingen.versieNummer = "2018.012"
        gebruiker.loginNaam = "jan"
        MetAntwoord(Sub()
                        Dim frm As New frm_About
                        frm.Show()
                        ' The version label joins "TESTversie", versieNummer and the login name;
                        ' the location label shows Pad in upper case.
                        Assert.Equal("TESTversie 2018.012 - jan", Veld(Of Label)(frm, "lbl_Versie").Text)
                        Assert.Equal(Pad.ToUpper, Veld(Of Label)(frm, "lbl_Locatie").Text)
                        Assert.Equal("LogiSalDataClasses.dll", Veld(Of Label)(frm, "lbl_Dll3").Text)
                        Assert.Equal("LogiSal Controls", Veld(Of Label)(frm, "lbl_Dll1").Text)
                        Assert.NotEqual("", Veld(Of Label)(frm, "lbl_OsVersie").Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub OverLogiSalNoemtLogiSalDll()
        Dim map = NieuwePad()
        ' Under this name the copy fills the first slot, with its real file version, while the
        ' second slot and the third version label stay empty.
        File.Copy(GetType(objUser).Assembly.Location, map & "LogiSal.dll")
        instellingen.versieNummer = "2026.100"
        MetAntwoord(Sub()
                        Dim frm As New frm_About
                        frm.Show()
                        Assert.Equal("LogiSal.dll", Veld(Of Label)(frm, "lbl_Dll1").Text)
                        Assert.Equal("Versie " & Diagnostics.FileVersionInfo.GetVersionInfo(map & "LogiSal.dll").FileVersion, Veld(Of Label)(frm, "lbl_Dll1Versie").Text)
                        Assert.Equal("", Veld(Of Label)(frm, "lbl_Dll2").Text & Veld(Of Label)(frm, "lbl_Dll3Versie").Text)
                    End Sub)
    End Sub
End Class
