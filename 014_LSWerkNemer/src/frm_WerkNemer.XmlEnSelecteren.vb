Imports System.IO
Imports System.Environment
Imports LogiSal.GeneralFunctions
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region "Eigen functies frm_WerkNemer"

    Private Function CreateXml(edmBsn As String, edmVoorletters As String, edmVoorvoegsel As String, edmGeboorteNaam As String, edmAchterNaam As String) As String
        Try
            Dim Txt, iTxt, dagTxt, maandTxt, tijdTxt, minuutTxt As String
            ' Fase and ErBnaam are shared error state, reset at the start of each method. Fase is
            ' then moved forward before each block, so its value when the catch runs shows which
            ' block was being built.
            Fase = 0
            ErBnaam = ""
            '-------------------------------------------------------------------------------------------------
            Fase = 8
            ' Chr(34) supplies the double quotes around the attribute values.
            Txt = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & "?>"
            CheckIso8859(Txt)
            ' NewLine is added only after the check, because CheckIso8859 reports carriage return
            ' and line feed as invalid characters.
            iTxt = Txt & NewLine
            '--------------------------------------------------------------------------------------------------
            Fase = 10
            ' Each line is built in Txt, checked, then appended to iTxt. A warning therefore
            ' always shows the single line that holds the bad character, and that line is still
            ' written as it is.
            Txt = "<Eerstedagsmelding xmlns=" & Chr(34) & "http://xml.belastingdienst.nl/schemas/Eerstedagsmelding/2008/01" & Chr(34) & " version=" & Chr(34) & "1.1" & Chr(34) & ">"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Txt = vbTab & "<Bericht>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            ' Day, month, hour and minute are padded to two digits so the message id has a fixed
            ' layout. For example, day 5 becomes "05" and hour 9 becomes "09".
            dagTxt = Today.Day.ToString
            If dagTxt.Length = 1 Then dagTxt = "0" & dagTxt
            maandTxt = Today.Month.ToString
            If maandTxt.Length = 1 Then maandTxt = "0" & maandTxt
            tijdTxt = TimeOfDay.Hour.ToString
            If tijdTxt.Length = 1 Then tijdTxt = "0" & tijdTxt
            minuutTxt = TimeOfDay.Minute.ToString
            If minuutTxt.Length = 1 Then minuutTxt = "0" & minuutTxt
            ' The id is "W" + WgNr, "E" + EmpNr, and "S" + Emp(9) after DeleteChar with ".". It
            ' ends with "D" + day, month and the last two digits of the four-digit year, then "T"
            ' + hour and minute. For day 5, month 3 at 9:07 the tail reads "D0503" + yy + "T0907".
            Txt = vbTab & vbTab & "<IdBer>W" & WgNr & "E" & EmpNr & "S" & DeleteChar(Emp(9), ".", True) & "D" & dagTxt & maandTxt _
                & Today.Year.ToString.Substring(2, 2) & "T" & tijdTxt & minuutTxt & "</IdBer>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 30
            Txt = vbTab & "</Bericht>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '----------------------------
            Fase = 32
            Txt = vbTab & "<AdministratieveEenheid>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '-----------------------------------
            Fase = 34
            Txt = vbTab & vbTab & "<LhNr>" & DeleteChar(WG(12), ".", True) & "</LhNr>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '---------------------------------------
            Fase = 36
            Txt = vbTab & vbTab & "<Dienstbetrekking>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '-------------------------------------------------
            Fase = 40
            ' Emp(14) is read as a fixed day-month-year layout. The last four characters give the
            ' year, characters 3 and 4 the month, and characters 0 and 1 the day, so dd-mm-yyyy is
            ' written as yyyy-mm-dd. A value shorter than five characters makes Substring throw
            ' and ends in the catch, which returns "".
            Txt = vbTab & vbTab & vbTab & "<DatAanvWz>" & Emp(14).Substring(Emp(14).Length - 4) & "-" _
                    & Emp(14).Substring(3, 2) & "-" _
                    & Emp(14).Substring(0, 2) & "</DatAanvWz>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '----------------------------------------------
            Fase = 44
            Txt = vbTab & vbTab & vbTab & "<NatuurlijkPersoon>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '------------------------------------------
            Fase = 45
            Txt = vbTab & vbTab & vbTab & vbTab & edmBsn  'Tijdelijk tot BSN compleet is
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 52
            ' The name parts are upper-cased with the current culture's rules before they are
            ' written.
            Txt = vbTab & vbTab & vbTab & vbTab & "<Voorl>" & edmVoorletters.ToUpper & "</Voorl>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '----------------------------------------
            Fase = 54
            Txt = vbTab & vbTab & vbTab & vbTab & "<Voorv>" & edmVoorvoegsel.ToUpper & "</Voorv>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 56
            Txt = vbTab & vbTab & vbTab & vbTab & "<SignNm>" & edmAchterNaam.ToUpper & "</SignNm>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '--------------------------------------------------------
            Fase = 58
            ' Emp(10) uses the same fixed day-month-year slicing as Emp(14) above.
            Txt = vbTab & vbTab & vbTab & vbTab & "<Gebdat>" & Emp(10).Substring(Emp(10).Length - 4) & "-" _
                    & Emp(10).Substring(3, 2) & "-" _
                    & Emp(10).Substring(0, 2) & "</Gebdat>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            '---------------------------------------------------------------------
            Fase = 76
            ' Closing tags follow in reverse order of the opening ones: NatuurlijkPersoon,
            ' Dienstbetrekking, AdministratieveEenheid, then the root. Added elements must keep
            ' this nesting.
            Txt = vbTab & vbTab & vbTab & "</NatuurlijkPersoon>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 77
            Txt = vbTab & vbTab & "</Dienstbetrekking>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 78
            Txt = vbTab & "</AdministratieveEenheid>"
            CheckIso8859(Txt)
            iTxt = iTxt & Txt & NewLine
            Fase = 79
            Txt = "</Eerstedagsmelding>"
            CheckIso8859(Txt)
            ' The root's closing tag gets no line break, so the returned text ends right after it.
            iTxt = iTxt & Txt
            Return iTxt
            '-------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CreateXml"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Shows a message for the first character outside the accepted code ranges, then stops
    ''' scanning. The method returns nothing and never stops the caller, so the reported character
    ''' still goes into the XML. An empty string exits at once.
    ''' </summary>
    Private Sub CheckIso8859(text As String)
        Try
            Dim bericht As String
            Dim c As Char
            Fase = 0
            ErBnaam = ""
            If text.Length = 0 Then Exit Sub
            For t As Integer = 0 To text.Length - 1
                c = Convert.ToChar(text.Substring(t, 1))
                ' Accepted codes are 32–126, 128–157, 160–167, 192–214, 216–221, 224–246, 248–253
                ' and tab (9). Everything else is reported: 0–8, 10–31, 127, 158–159, 168–191,
                ' 215, 222–223, 247, 254–255 and every code above 255. For example, "é" (233)
                ' passes, while "×" (215) is reported.
                If Convert.ToInt32(c) >= 32 And Convert.ToInt32(c) <= 126 Then Continue For
                If Convert.ToInt32(c) >= 128 And Convert.ToInt32(c) <= 157 Then Continue For
                If Convert.ToInt32(c) >= 160 And Convert.ToInt32(c) <= 167 Then Continue For
                If Convert.ToInt32(c) >= 192 And Convert.ToInt32(c) <= 214 Then Continue For
                If Convert.ToInt32(c) >= 216 And Convert.ToInt32(c) <= 221 Then Continue For
                If Convert.ToInt32(c) >= 224 And Convert.ToInt32(c) <= 246 Then Continue For
                If Convert.ToInt32(c) >= 248 And Convert.ToInt32(c) <= 253 Then Continue For
                If Convert.ToInt32(c) = 9 Then Continue For ' zet de aanhef op een andere regel. Daarom horizontal tab
                ' The message gives the zero-based position t, the character, its code and the
                ' whole line being checked.
                bericht = "Teken nr. " & t & " :" & c & " - Ascii " & ConvertToInt32(c) & " in XML bestand in fout: " & text
                MessageBox.Show(bericht, "Waarschuw Renvofen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Exit For limits each line to one message, even when it holds several bad
                ' characters.
                Exit For
            Next t
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckIso8859"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the target file with text. An existing file is deleted first, so AppendAllText
    ''' starts a new file instead of adding to the old content. Errors such as a locked file are
    ''' reported through ErPres, and the caller is not told whether the write succeeded.
    ''' </summary>
    Private Sub SchrijfEdmBestand(xmlFileName As String, text As String)
        Try
            Fase = 0
            ErBnaam = ""
            If File.Exists(xmlFileName) Then File.Delete(xmlFileName)
            File.AppendAllText(xmlFileName, text, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-SchrijfEdmBestand"
            ErPres()
        End Try
    End Sub

    Private Function CheckImportbestand() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Dim tekst As String = Nothing
            Dim foutGevonden As Boolean = False
            Dim logiSalDeclaratieImportGevonden As Boolean = False
            Dim waarde As String = Nothing
            For teller = 1 To 3
                If Ber(teller).IndexOf("LogiSalImportEmp") = -1 Then
                Else
                    logiSalDeclaratieImportGevonden = True
                    Exit For
                End If
            Next
            If Not logiSalDeclaratieImportGevonden Then
                foutGevonden = True
                tekst = "Geen LogiSal import tag gevonden. Bestand ongeldig"
            End If
            If Not foutGevonden Then
                waarde = GetValueFromArray("Salaris", 10, BerLaatste)
                ' Commas become points before counting, so both separators count alike. "2500,00"
                ' has one and passes, while "1.234,56" becomes "1.234.56" with two and is
                ' rejected. A missing value gives "", which has no points and passes.
                waarde = waarde.Replace(",", ".")
                If waarde.Count(Function(c As Char) c = ".") > 1 Then
                    tekst = "Bij 'Salaris' foutieve waarde. De gegevens worden niet geïmporteerd."
                    foutGevonden = True
                End If
                ' Each later amount is checked only while no error has been found, so only the
                ' first failing amount is reported.
                If Not foutGevonden Then
                    waarde = GetValueFromArray("Reisk", 10, BerLaatste)
                    waarde = waarde.Replace(",", ".")
                    If waarde.Count(Function(c As Char) c = ".") > 1 Then
                        tekst = "Bij 'Reiskosten' foutieve waarde. De gegevens worden niet geïmporteerd."
                        foutGevonden = True
                    End If
                End If
                If Not foutGevonden Then
                    waarde = GetValueFromArray("Onk", 10, BerLaatste)
                    waarde = waarde.Replace(",", ".")
                    If waarde.Count(Function(c As Char) c = ".") > 1 Then
                        tekst = "Bij 'Onkostenvergoeding' foutieve waarde. De gegevens worden niet geïmporteerd."
                        foutGevonden = True
                    End If
                End If
            End If
            If foutGevonden Then
                MessageBox.Show(tekst, "Web-import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckImportbestand"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text between a tag and the next "&lt;/" on the first line, from lineStart to
    ''' lineEnd inclusive, that contains searchString. Nothing lines are skipped, and "" is returned
    ''' when no line yields a value.
    ''' </summary>
    Private Function GetValueFromArray(searchString As String, lineStart As Integer, lineEnd As Integer) As String
        Try
            Dim waarde As String
            Dim positieOpeningTag As Integer
            Dim positieSluitingTag As Integer
            Dim lijn As String
            Dim positieSearchStringNaOpeningstag As Integer
            Fase = 0
            ErBnaam = ""
            For i As Integer = lineStart To lineEnd
                If IsNothing(Ber(i)) Then Continue For
                ' The match is a plain substring search, so the first line containing searchString
                ' anywhere is used.
                positieOpeningTag = Ber(i).IndexOf(searchString)
                If positieOpeningTag = -1 Then Continue For
                lijn = Ber(i)
                ' The value is taken to start one character after searchString, skipping the ">"
                ' of the opening tag. For "<Salaris>2500,00</Salaris>" the match is at 1, the
                ' start is 1+7+1 = 9, and "</" is at 16, giving Substring(9, 7) = "2500,00". This
                ' relies on exactly one character lying between searchString and the value.
                positieSearchStringNaOpeningstag = positieOpeningTag + searchString.Length + 1
                positieSluitingTag = lijn.IndexOf("</", positieSearchStringNaOpeningstag)
                ' A line whose closing tag is missing, or an empty element whose "</" sits right
                ' at the start position, fails this test. The search then goes on with the next
                ' line.
                If Not positieSluitingTag = -1 And positieSluitingTag > positieSearchStringNaOpeningstag Then
                    waarde = lijn.Substring(positieSearchStringNaOpeningstag, positieSluitingTag - positieSearchStringNaOpeningstag)
                    Return waarde
                End If
            Next
            Return ""
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-GetValueFromArray"
            ErPres()
            Return ""
        End Try
    End Function

#End Region

#Region "Werknemer"

    ''' <summary>
    ''' The context menu items reuse the button handlers with the same sender and event arguments,
    ''' so menu and button act alike.
    ''' </summary>
    Private Sub WijzigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WijzigenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeWijzigen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-WijzigenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub VerwijderenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerwijderenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeVerwijderen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-VerwijderenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub ToevoegenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToevoegenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeToevoegen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-ToevoegenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick any file, starting from the path stored in Emp(51) when there is one. The
    ''' choice is stored back in Emp(51) and opened with the program Windows associates with it.
    ''' </summary>
    Private Sub cmd_Bestand_Click(sender As Object, e As EventArgs) Handles cmd_Bestand.Click
        Try
            Fase = 0
            ErBnaam = ""
            With ofd_Import
                .Title = "Selecteer bestand"
                .Filter = "Alle bestanden (*.*)|*.*"
                .FilterIndex = 1
                Dim s As String = Emp(51).Trim
                If s.Length = 0 Then
                    ' With no stored path the dialog opens in the program's own folder with an
                    ' empty file name.
                    .InitialDirectory = Application.StartupPath
                    .FileName = ""
                Else
                    ' The stored path is split into folder and file name, so "folder\file.pdf"
                    ' gives "folder" and "file.pdf".
                    .InitialDirectory = IO.Path.GetDirectoryName(s)
                    .FileName = IO.Path.GetFileName(s)
                End If
                If ofd_Import.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Emp(51) is updated before Process.Start, so the choice is kept even if
                    ' opening the file fails.
                    Emp(51) = ofd_Import.FileName
                    System.Diagnostics.Process.Start(Emp(51))
                End If
            End With
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Bestand_Click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Adres"

	''' <summary>
	''' Entering a field selects all its text. SelectAll is queued with BeginInvoke so it runs after
	''' the focus change, including a mouse click that entered the field, has been handled. Called
	''' directly, the selection could be undone by that click placing the caret.
	''' </summary>
	Private Sub txt_Straat_Enter(sender As Object, e As EventArgs) Handles txt_Straat.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_Straat.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Straat_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_VoorVoegsel_Enter(sender As Object, e As EventArgs) Handles txt_VoorVoegsel.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_VoorVoegsel.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorVoegsel_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_HuisNummer_Enter(sender As Object, e As EventArgs) Handles txt_HuisNummer.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_HuisNummer.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_HuisNummer_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_PlaatsNaam_Enter(sender As Object, e As EventArgs) Handles txt_PlaatsNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_PlaatsNaam.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_PlaatsNaam_Enter"
            ErPres()
        End Try
    End Sub

	''' <summary>
	''' For a ComboBox, SelectAll selects the text in its edit portion, with the same deferral as
	''' for the text boxes.
	''' </summary>
	Private Sub cbo_Woonland_Enter(sender As Object, e As EventArgs) Handles cbo_Woonland.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() cbo_Woonland.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Woonland_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_Email_Enter(sender As Object, e As EventArgs) Handles txt_Email.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_Email.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Email_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_TelefoonNummer_Enter(sender As Object, e As EventArgs) Handles txt_TelefoonNummer.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_TelefoonNummer.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_TelefoonNummer_Enter"
            ErPres()
        End Try
    End Sub

	''' <summary>
	''' Each field has its own handler; a new field needs its own Handles clause to get this
	''' behaviour.
	''' </summary>
	Private Sub cbo_Nationaliteit_Enter(sender As Object, e As EventArgs) Handles cbo_Nationaliteit.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() cbo_Nationaliteit.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Nationaliteit_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_IdentiteitsBewijs_Enter(sender As Object, e As EventArgs) Handles txt_IdentiteitsBewijs.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_IdentiteitsBewijs.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_IdentiteitsBewijs_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub cbo_BurgerlijkeStaat_Enter(sender As Object, e As EventArgs) Handles cbo_BurgerlijkeStaat.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() cbo_BurgerlijkeStaat.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_BurgerlijkeStaat_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub cbo_MV_Enter(sender As Object, e As EventArgs) Handles cbo_MV.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() cbo_MV.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_MV_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_CodeBeroepZorg_Enter(sender As Object, e As EventArgs) Handles txt_CodeBeroepZorg.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_CodeBeroepZorg.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_CodeBeroepZorg_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_Beroep_Enter(sender As Object, e As EventArgs) Handles txt_Beroep.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_Beroep.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Beroep_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub cbo_Afdeling_Enter(sender As Object, e As EventArgs) Handles cbo_Afdeling.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() cbo_Afdeling.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Afdeling_Enter"
            ErPres()
        End Try
    End Sub


#End Region

#Region "UitsluitendInternGebruik"

	''' <summary>
	''' The fields in this region use the same deferred select-all on entry as the address fields.
	''' </summary>
	Private Sub txt_BGOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_BGOmschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_BGOmschrijving.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_BGOmschrijving_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_BGWaarde_Enter(sender As Object, e As EventArgs) Handles txt_BGWaarde.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_BGWaarde.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_BGWaarde_Enter"
            ErPres()
        End Try
    End Sub

	Private Sub txt_Boodschap_Enter(sender As Object, e As EventArgs) Handles txt_Boodschap.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(Sub() txt_Boodschap.SelectAll())
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Boodschap_Enter"
            ErPres()
        End Try
    End Sub

	''' <summary>
	''' BeginInvoke throws when the form's handle does not exist yet. That exception is caught here
	''' and reported through the shared error path.
	''' </summary>
	Private Sub txt_BoodschapSlip_Enter(sender As Object, e As EventArgs) Handles txt_BoodschapSlip.Enter
		Try
			Fase = 0
			ErBnaam = ""
			Me.BeginInvoke(Sub() txt_BoodschapSlip.SelectAll())
		Catch ex As Exception
			ErModule = "Emp-frm_WerkNemer-txt_BoodschapSlip_Enter"
			ErPres()
		End Try
	End Sub

#End Region

End Class
