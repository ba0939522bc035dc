Imports System.Math
Imports SelnoDorDataClasses
Imports SelnoDorClasses
Imports LogiSal.GeneralFunctions
Imports SelnoDor.GeneralFunctionsSettings
Imports C1.C1Excel

Imports LessClass

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub frm_WerkNemer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Runs before the FormLoad guard, so the open files are always closed, even when
            ' nothing is saved.
            SchrijfOpenBestandenFix(False, False)
            If FormLoad = True Then
                Return
            End If
            If recordSaved = False Then
                ' The employee data is copied into the array before the checks and the file writes
                ' that follow.
                EmployeeToArray()
                If EmployeeChecks() = False Then
                    ' Marks the close as cancelled when the checks fail and skips the save calls
                    ' below.
                    e.Cancel = True
                    Return
                End If
                EmployeeToFile()
                SaveOmschrijvingToFile()
                Call VPMeldActions()
                ' Stores the employee number so it is recorded as the last employee opened.
                instellingen.werkNemerLaatstGeopend = EmpNr
            End If
        Catch excp As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_FormClosing"
            ErPres()
        End Try
    End Sub
    Private Sub frm_WerkNemer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Masking with Keys.KeyCode removes the modifier bits, and Modifiers must equal Alt
            ' alone, so Alt+Right moves forward (True) and Ctrl+Alt+Right does nothing.
            If (e.KeyCode And Keys.KeyCode) = Keys.Right AndAlso e.Modifiers = Keys.Alt Then
                Call MedewerkerScrollActions(True)
            ElseIf (e.KeyCode And Keys.KeyCode) = Keys.Left AndAlso e.Modifiers = Keys.Alt Then
                Call MedewerkerScrollActions(False)
            End If
            If e.KeyCode = Keys.Enter Then
                ' Checked by control name, so renaming the notes box would make Enter tab away
                ' from it instead of adding a new line.
                If Me.ActiveControl.Name = "rtb_Notities" Then
                    Return 'De ENTER toets voert een "Enter" uit in het tekstblok. 
                Else
                    'De tabtoets wordt uitgevoerd. Hiermee wordt gewaarborgd, dat altijd de tabtoets gebruikt wordt, ook als er  buiten bijv op een Notitie button is gedrukt
                    SendKeys.Send("{TAB}")
                    ' Keeps the Enter key from also reaching the focused control after the Tab is
                    ' sent.
                    e.SuppressKeyPress = True
                End If
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' Both F1 and F2 open the same help page, and the key is suppressed afterwards.
                Help.ShowHelp(Me, "https://www.selnodor.nl/html/helpdesk/Werknemer.htm")
                e.SuppressKeyPress = True
            End If
        Catch excp As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub frm_WerkNemer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            If NweEmp = True Then
                ' For a new employee, the selection and number-entry forms are closed once this
                ' form has taken over.
                frm_KiesWerknemer.Close()
                Frm_NweNr.Close()
            End If
            SetToolTips()

            Call LoadActions()

            ' Focus is set after LoadActions, so the cursor starts in the last-name box.
            Me.txt_AchterNaam.Focus()

            '----------- Interne lessen
            Dim BlnInternLesOK As Boolean = False

            ' Reads the eighth character (index 7). Option 2 disables the group. Option 3 disables
            ' it unless the office name equals the literal. Any other value enables it, including
            ' a non-digit, because Val returns 0 for it. If opties has fewer than eight
            ' characters, Substring throws, the catch handles it, and Grp_Less keeps its designer
            ' state.
            If Val(instellingen.opties.Substring(7, 1)) = 2 Then 'Verder geen controle
                BlnInternLesOK = False
            ElseIf Val(instellingen.opties.Substring(7, 1)) = 3 And instellingen.naamKantoor <> "RENVOFEN" Then 'Absent Niet Toegestaan
                BlnInternLesOK = False
            Else
                BlnInternLesOK = True
            End If

            Grp_Less.Enabled = BlnInternLesOK

        Catch excp As Exception
            ErModule = "Empl - frm_WerkNemer - frm_WerkNemer_Load"
            ErPres()
        End Try
    End Sub
    Private Sub EmployeeTotalenToArray()
        Try
            ErBnaam = ""
            Fase = 0
            'Cum gewerkte uren
            TydEmp(104) = CumEmp(104)
            ' Each working slot gets the cumulative value at the same index, so TydEmp(104) takes
            ' CumEmp(104).
            TydEmp(107) = CumEmp(107)
            TydEmp(102) = CumEmp(102)
            TydEmp(110) = CumEmp(110)
            TydEmp(162) = CumEmp(162)
            TydEmp(161) = CumEmp(161)

            ' Covers indices 131–160 and 181–210; for example, K = 1 copies slots 131 and 181.
            For K As Integer = 1 To 30
                'Cum niet gewerkte uren
                TydEmp(130 + K) = CumEmp(130 + K)
                'Cum subsidie uren
                TydEmp(180 + K) = CumEmp(180 + K)
            Next K
            ' Covers indices 121–130 and 171–180; for example, K = 10 copies slots 130 and 180.
            For K As Integer = 1 To 10
                'Cum uitbetaald 
                TydEmp(120 + K) = CumEmp(120 + K)
                'Cum subsidie 
                TydEmp(170 + K) = CumEmp(170 + K)
            Next K
        Catch excp As Exception
            ErModule = "Empl - frm_WerkNemer - EmployeeTotalenToArray"
            ErPres()
        End Try
    End Sub

End Class
