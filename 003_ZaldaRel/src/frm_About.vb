Imports LogiSal

Public Class frm_About

	Private Sub frm_About_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		Try
			' Each handler first resets the shared Fase and ErBnaam fields; ErModule is set only
			' in the Catch, naming the handler, just before ErPres is called.
			Fase = 0
			ErBnaam = ""

			' The form has KeyPreview on, so Enter is caught here before the focused control and
			' turned into a Tab, moving focus to the next control; Exit Sub skips the F1/F2 check
			' for that key.
			If  e.KeyCode =Keys.Enter  then
			   SendKeys.Send("{TAB}")
			   e.Handled = True
			   Exit Sub
			End If

			' F1 and F2 both open the same online help page.
			If  e.KeyCode =Keys.F2  Or  e.KeyCode =Keys.F1  then
				Help.ShowHelp(Me, "https://www.salarissoftware.example/html/helpdesk/Welkom.htm")
				e.Handled = True
				
			End If

		Catch exc As Exception
			ErModule = "Hoofdmenu - About - FormKeyDown"
			ErPres()

		End Try

    End Sub

    Private Sub frm_About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
			Fase = 0
			ErBnaam = ""

			' Only this exact multiUser value selects the multi-user title and, below, the login
			' name in the version text; any other value gives the single-user form.
			If instellingen.multiUser = "199959" Then
				lbl_ApplicationTitle.Text = "LogiSal Salaris (Multi User)"
			Else
				lbl_ApplicationTitle.Text = "LogiSal Salarisadministratie"
			End If

			' With multiUser, the version becomes versieNummer & " - " & loginNaam, for example
			' "2018.012 - jan".
			Dim versieNummer As String = If(instellingen.multiUser = "199959", instellingen.versieNummer & " - " & gebruiker.loginNaam, instellingen.versieNummer)
			' The sixth character (index 5) marks a test build: for "2018.012" it is "0", so the
			' label shows "TESTversie 2018.012". A version shorter than six characters throws
			' here, so the Catch runs and the labels below keep their designer text.
			If versieNummer.Substring(5, 1) = "0" Then versieNummer = "TESTversie " & versieNummer

			lbl_Versie.Text = versieNummer
			' Pad is joined straight to file names below, with no separator added, so it is
			' expected to end with one.
			lbl_Locatie.Text = Pad.ToUpper
			lbl_Omschrijving.Text = "LogiSal is een programma van Renvofen b.v. 012-3456789"
			lbl_Url.Text = "www.salarissoftware.example"

			' When a library is missing, its two labels keep the designer text, empty in rows 2 and 3.
			If IO.File.Exists(Pad & "LogiSal.dll") Then
				Dim versieInfoDll1 As FileVersionInfo = FileVersionInfo.GetVersionInfo(Pad & "LogiSal.dll")
				lbl_Dll1.Text = "LogiSal.dll"
				lbl_Dll1Versie.Text = "Versie " & versieInfoDll1.FileVersion
			End If

			If IO.File.Exists(Pad & "LogiSalCustomControls.dll") Then
				Dim versieInfoDll2 As FileVersionInfo = FileVersionInfo.GetVersionInfo(Pad & "LogiSalCustomControls.dll")
				lbl_Dll2.Text = "LogiSalCustomControls.dll"
				lbl_Dll2Versie.Text = "Versie " & versieInfoDll2.FileVersion
			End If

			If IO.File.Exists(Pad & "LogiSalDataClasses.dll") Then
				Dim versieInfoDll3 As FileVersionInfo = FileVersionInfo.GetVersionInfo(Pad & "LogiSalDataClasses.dll")
				lbl_Dll3.Text = "LogiSalDataClasses.dll"
				lbl_Dll3Versie.Text = "Versie " & versieInfoDll3.FileVersion
			End If

			lbl_OsVersie.Text = GetOSVersion()
			lbl_FrameworkVersie.Text = GetFrameworkVersion()

		Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - frm_About_Load"
			ErPres()

		End Try

	End Sub

	Private Sub cmd_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_OK.Click

		Try
			Fase = 0
			ErBnaam = ""

			Close()


		Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - cmd_OK_Click"
			ErPres()

		End Try


	End Sub

    Private Sub cmd_Verkenner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Verkenner.Click

        Try
			Fase = 0
			ErBnaam = ""

			' Starting a folder path through the shell opens it in Explorer.
			Process.Start(Pad)
        Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - cmd_Verkenner_Click"
			ErPres()

		End Try


	End Sub

	Private Sub frm_About_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

		Try
			Fase = 0
			ErBnaam = ""

			' The line is drawn in Paint rather than once, so it is redrawn whenever the form is
			' repainted; it runs from x = 10 to 20 pixels short of the form's width.
			e.Graphics.DrawLine(Pens.Black, 10, 380, Me.Width - 20, 380)

		Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - frm_About_Paint"
			ErPres()

		End Try


	End Sub


	''' <summary>
	''' Each label's position is derived from the one above it, starting from cmd_OK.Top, so moving
	''' the OK button moves the whole column. Rows are 18 pixels apart, with 8 extra before each
	''' section. Headers sit at x = 20 and values at x = 160. With cmd_OK.Top = 126: Omschrijving
	''' 126, Url 144, title 170, version 188, folder 206, helper section 232, DLL rows 250/268/286,
	''' system section 312, OS 330, framework 348.
	''' </summary>
	Private Sub PositioningControls()

		Try
			Dim offsetTop As Integer = 18
			Dim offsetLeft As Integer = 160

			lbl_Omschrijving.Left = 20
			lbl_Omschrijving.Top = cmd_OK.Top

			lbl_Url.Left = 20
            lbl_Url.Top = lbl_Omschrijving.Top + offsetTop

            lbl_ApplicationTitle.Left = 20
            lbl_ApplicationTitle.Top = lbl_Url.Top + offsetTop + 8

            lbl_VersieHeader.Left = 20
			lbl_VersieHeader.Top = lbl_ApplicationTitle.Top + offsetTop

			lbl_Versie.Left = offsetLeft
			lbl_Versie.Top = lbl_VersieHeader.Top

			lbl_LocatieHeader.Left = 20
			lbl_LocatieHeader.Top = lbl_Versie.Top + offsetTop

			lbl_Locatie.Left = offsetLeft
			lbl_Locatie.Top = lbl_LocatieHeader.Top

			lbl_HulpProgramma.Left = 20
			lbl_HulpProgramma.Top = lbl_Locatie.Top + offsetTop + 8

			lbl_Dll1.Left = 20
			lbl_Dll1.Top = lbl_HulpProgramma.Top + offsetTop

			lbl_Dll1Versie.Left = offsetLeft
			lbl_Dll1Versie.Top = lbl_Dll1.Top

			lbl_Dll2.Left = 20
			lbl_Dll2.Top = lbl_Dll1.Top + offsetTop

			lbl_Dll2Versie.Left = offsetLeft
			lbl_Dll2Versie.Top = lbl_Dll2.Top

			lbl_Dll3.Left = 20
			lbl_Dll3.Top = lbl_Dll2.Top + offsetTop

			lbl_Dll3Versie.Left = offsetLeft
			lbl_Dll3Versie.Top = lbl_Dll3.Top

			lbl_Systeem.Left = 20
			lbl_Systeem.Top = lbl_Dll3.Top + offsetTop + 8

			lbl_OsVersieHeader.Left = 20
			lbl_OsVersieHeader.Top = lbl_Systeem.Top + offsetTop

			lbl_OsVersie.Left = offsetLeft
			lbl_OsVersie.Top = lbl_OsVersieHeader.Top

			lbl_FrameworkVersieHeader.Left = 20
			lbl_FrameworkVersieHeader.Top = lbl_OsVersie.Top + offsetTop

			lbl_FrameworkVersie.Left = offsetLeft
			lbl_FrameworkVersie.Top = lbl_FrameworkVersieHeader.Top

		Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - PositioningControls"
			ErPres()

		End Try
	End Sub
	
	''' <summary>
	''' Because the positions depend only on cmd_OK.Top, every resize produces the same layout.
	''' </summary>
	Private Sub frm_About_Resize(sender As Object, e As EventArgs) Handles Me.Resize

		Try
			PositioningControls()

		Catch exc As Exception
			ErModule = "LS_LogiSalStart - frm_About - frm_About_Resize"
			ErPres()

		End Try

	End Sub

    Private Sub lbl_Url_MouseClick(sender As Object, e As MouseEventArgs) Handles lbl_Url.MouseClick

        Try
            ' The label text is handed to the shell, which opens it in the default browser; this
            ' handler does not reset Fase or ErBnaam.
            Process.Start(lbl_Url.Text)

        Catch exc As Exception
            ErModule = "LS_LogiSalStart - frm_About - lbl_Url_MouseClick"
            ErPres()

        End Try

    End Sub

    Private Sub lbl_Url_MouseHover(sender As Object, e As EventArgs) Handles lbl_Url.MouseHover

        Try
            ' The cursor is set on the form itself, so MouseLeave must restore it.
            Cursor = Cursors.Hand

        Catch exc As Exception
            ErModule = "LS_LogiSalStart - frm_About - lbl_Url_MouseHover"
            ErPres()

        End Try

    End Sub

    Private Sub lbl_Url_MouseLeave(sender As Object, e As EventArgs) Handles lbl_Url.MouseLeave

        Try
            Cursor = Cursors.Default

        Catch exc As Exception
            ErModule = "LS_LogiSalStart - frm_About - lbl_Url_MouseLeave"
            ErPres()

        End Try

    End Sub
End Class
