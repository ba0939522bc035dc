' Fills in the return's sender and, on Next, stores the sender details and builds the return's
' reference before opening Frm5Log3. On load, the contact name and phone number come from one of
' three sources, tested in order: the employer record, the user profile or the licence data.
' BeginXml reads only module-level state and writes XKenmerk and XJaarCorrKenmerk. When AllTheWay
' is set, Shown presses Next without waiting for the user. Back clears all return data through
' AlleVarLeeg.
Imports LogiSal.GeneralFunctions

''' <summary>
''' De afzender van de aangifte: contactpersoon en telefoon (uit de werkgever, de gebruiker of de
''' licentie, zoals in FrmLaSerie). Volgende bouwt het kenmerk (BeginXml) en opent Frm5Log3.
''' </summary>
Public Class Frm4Afzender

    Private Sub Frm4Afzender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Me.Text = "Afzender loonaangifte " & Jaar & "  " & WgNaam
            XKantoornaam = ""
            ' If character 22 of WG(40) is "W", the employer's own contact is used. Otherwise a
            ' multi-user setting equal to the tested value selects the user profile, and every
            ' other case falls back to the licence data.
            If Mid(WG(40), 22, 1) = "W" Then
                txtContPers.Text = Trim(WG(7))
                txtTelnr.Text = TelNrTien(WG(8))
            ElseIf instellingen.multiUser = "199959" Then
                txtContPers.Text = Trim(gebruiker.naamInLoonAangifte)
                txtTelnr.Text = TelNrTien(gebruiker.telInLoonAangifte)
            Else
                txtContPers.Text = Trim(LicGeg(3))
                txtTelnr.Text = TelNrTien(LicGeg(4))
                ' Padding with spaces before cutting makes the office name exactly 10 characters.
                XKantoornaam = Strings.Left(Trim(LicGeg(30)) & "          ", 10)
                ' The "KC-" prefix, followed by LicGeg(11) without dots, is added only when that
                ' field is non-blank and does not start with "0000".
                If Trim(LicGeg(11)) <> "" And Strings.Left(LicGeg(11) & "    ", 4) <> "0000" Then
                    txtContPers.Text = "KC-" & PuntenWeg(LicGeg(11)) & Trim(LicGeg(3))
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - Frm4Afzender - Form_Load"
            ErPres()
        End Try
    End Sub

    Private Sub Frm4Afzender_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AllTheWay Then cmdOK.PerformClick()
    End Sub

    ''' <summary>
    ''' XKenmerk: "LOGI", loonheffingennummer (12), "LA", jaar (2), tijdvakcode (2; 98 voor de
    ''' jaarloonopgaaf), volgnummer (4) en de datum jjmmdd. XJaarCorrKenmerk idem met de code van de
    ''' jaarcorrectie.
    ''' </summary>
    Public Sub BeginXml()
        Try
            Fase = 0 : ErBnaam = ""
            ' Example: WG(12) "1234.56.789.L01" becomes "123456789L01", padded or cut to 12
            ' characters. With Jaar ending in "24", kop is "LOGI123456789L01LA24". A period code
            ' "3" becomes "03" through Right("03", 2), which puts the year at characters 19-20 and
            ' the period at 21-22 for Betaalkenmerk.
            Dim kop As String = "LOGI" & Strings.Left(PuntenWeg(WG(12)) & Space(12), 12) & "LA" & Strings.Right(Jaar, 2)
            Dim staart As String = XOpslagVolgNr & Date.Now.ToString("yyMMdd")
            XKenmerk = kop & Strings.Right("0" & If(JopBel, "98", XmlAangTijdvak), 2) & staart
            If JaarCorr Then XJaarCorrKenmerk = kop & Strings.Right("0" & XmlAangTijdvakCorr, 2) & staart
        Catch ex As Exception
            ErModule = "LA(dn) - Frm4Afzender - BeginXml"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Fase = 0 : ErBnaam = ""
            xContPers = Trim(txtContPers.Text)
            xTelnr = TelNrTien(txtTelnr.Text)
            ' Empty fields get fixed placeholder values, so the return never carries a blank
            ' contact or phone number.
            If xContPers = "" Then xContPers = "CP Onbekend"
            If xTelnr = "" Then xTelnr = "1234567890"
            ' BeginXml runs before Frm5Log3 opens, so XKenmerk is already set when that form
            ' starts.
            BeginXml()
            Frm5Log3.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm4Afzender - cmdOK_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            AlleVarLeeg()
            Frm0WgKies.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - Frm4Afzender - cmdTerug_Click"
            ErPres()
        End Try
    End Sub
End Class
