Imports LogiSal.GeneralFunctions
Imports ElvoTo.ImpAdmGeneral

''' <summary>
''' Holds the state of a wizard step: the shared administration list, plus two indexes that Load
''' computes and the Next button uses to write back the chosen number.
''' </summary>
Public Class frm_042ControleWerkNemers
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Both indexes stay 0 if nothing is flagged userSelected, so the first administration or
    ''' employee is then used.
    ''' </summary>
    Private indexAdministratie, indexWerkNemer As Integer

    ''' <summary>
    ''' Must be assigned before the form is shown, because Load reads listAdministraties straight
    ''' away; if it is unset, Load fails and ends in its Catch block.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property


    Private Sub frm_042ControleWerkNemers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Fase and ErBnaam are shared state that every handler resets before doing its work.
            Fase = 887
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' KeyPreview is on, so the form sees Enter before the focused control does and
                ' turns it into a Tab, moving to the next field.
                SendKeys.Send("{TAB}")

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Diagnostics.Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If

        Catch ex As Exception
            ' ErModule names the failing handler before ErPres is called.
            ErModule = "ElvoTo - frm_042ControleWerkNemers - frm_042ControleWerkNemers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_042ControleWerkNemers_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim huidigAantalWNs As Int32 = 0
        Dim WN_Unique As Int32 = 0

        Try

            Fase = 888
            ErBnaam = ""

            Text = "Importeren administraties uit " & importSettings.importJaar & "."

            For Wgvr As Integer = 0 To listAdministraties.Count - 1
                If listAdministraties(Wgvr).userSelected = True Then
                    indexAdministratie = Wgvr
                    Exit For
                End If
            Next

            lbl_FormTitle.Text = "Importeren " & listAdministraties(indexAdministratie).nummer

            For Wn As Integer = 0 To listAdministraties(indexAdministratie).listWerknemers.Count - 1
                If listAdministraties(indexAdministratie).listWerknemers(Wn).userSelected = True Then
                    indexWerkNemer = Wn
                    Exit For
                End If
            Next

            ' WgNr is assigned before LeesEmpDex runs; the loop after it then reads EmpDex from
            ' index 1 through EmpLaatste.
            WgNr = listAdministraties(indexAdministratie).nummer

            LeesEmpDex()

            For Wn2 As Integer = 1 To EmpLaatste
                ' The first four characters of each entry are parsed as a number. An entry that is
                ' shorter or not numeric throws, which leaves the list partly filled and no number
                ' suggested.
                WN_Unique = Convert.ToInt16(EmpDex(Wn2).Substring(0, 4))

                If WN_Unique > huidigAantalWNs Then
                    huidigAantalWNs = WN_Unique
                End If

                lst_BestaandeWerknemers.Items.Add(EmpDex(Wn2))
            Next

            ' Suggests the highest existing number plus one; for example, entries starting 0003
            ' and 0012 give 13. With no entries the loop does not run and 1 is suggested.
            lgs_WerkNemerNummer.AddValue((huidigAantalWNs + 1).ToString)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - frm_042ControleWerkNemers_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_042ControleWerkNemers_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Fase = 889
            ErBnaam = ""

            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - frm_042ControleWerkNemers_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try

            Fase = 890
            ErBnaam = ""

            Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Vorige.Click
        Try

            Fase = 8891
            ErBnaam = ""

            ' Hands the same list back, so the selections made so far stay in place.
            frm_03KiesWerkGever.SetData = listAdministraties

            frm_03KiesWerkGever.Show()

            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try

            Fase = 892
            ErBnaam = ""

            If lgs_WerkNemerNummer.IsEmpty = True Then
                MessageBox.Show("U dient een nieuw nummer in te voeren of te kiezen voor Vorige of Annuleren.", "selnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_WerkNemerNummer.Focus()
                Exit Sub
            End If

            ' Runs only after the empty check has passed, so ChecknieuwNummer always has a value
            ' to compare.
            If ChecknieuwNummer() = False Then
                Exit Sub
            End If

            ' Writes the accepted number to the employee picked in Load.
            listAdministraties(indexAdministratie).listWerknemers(indexWerkNemer).nieuw = False
            listAdministraties(indexAdministratie).listWerknemers(indexWerkNemer).nieuwNummer = lgs_WerkNemerNummer.GetalAsFormatted

            Me.Visible = False

            ' The route depends on the years and on the first administration's dotNetVersie, not
            ' on the selected one. Same year with dotNetVersie False goes to confirmation; every
            ' other case goes to the import options.
            If importSettings.importJaar = importSettings.huidigJaar And listAdministraties(0).dotNetVersie = False Then

                frm_06Confirm.SetData = listAdministraties
                frm_06Confirm.Show()
                Me.Close()

            Else

                frm_05ImportOptions.SetData = listAdministraties
                frm_05ImportOptions.Show()
                Me.Close()

            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub


    Private Function ChecknieuwNummer() As Boolean
        Try

            Fase = 893
            ErBnaam = ""

            For iWN As Int32 = 1 To EmpLaatste
                ' The comparison is on text, so a clash is found only when GetalAsFormatted gives
                ' exactly the same four characters as the EmpDex prefix.
                If EmpDex(iWN).Substring(0, 4) = lgs_WerkNemerNummer.GetalAsFormatted Then
                    MessageBox.Show("Dit nummer is al in gebruik.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_WerkNemerNummer.Reset()
                    lgs_WerkNemerNummer.Focus()
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - ChecknieuwNummer"
            ErPres()
            ' An exception counts as a failed check, so the Next button stops.
            Return False
        End Try

    End Function

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try

            Fase = 894
            ErBnaam = ""

            ' The help page is built by appending localHelp to the fixed base address.
            Help.ShowHelp(Me, "http://www.helpdesk.example/html/helpdesk/" & localHelp)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_042ControleWerkNemers - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
End Class
