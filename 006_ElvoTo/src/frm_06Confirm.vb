Imports LogiSal.GeneralFunctions

''' <summary>
''' Shows a read-only summary of the employers whose userSelected flag is set in the list handed in
''' through SetData, and, when exactly one is listed, that employer's selected employees. SetData
''' must be assigned before the form loads, because Load reads the list directly. Each handler first
''' stores a step number in Fase and clears ErBnaam, and on an exception names itself in ErModule
''' before calling ErPres. Next and Back pass the same list to the following or preceding wizard
''' form, show it, then close this one.
''' </summary>
Public Class frm_06Confirm

    ''' <summary>
    ''' Position in listAdministraties of the employer whose employees are listed; Load sets it
    ''' to the last selected employer.
    ''' </summary>
    Private indexAdministratie As Integer
    Private listAdministraties As List(Of objAdministratie)
    WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_06Confirm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Fase = 919
            ErBnaam = ""
            ' KeyPreview is on, so the form sees keys before the focused control; Enter is turned
            ' into Tab to move through the controls.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 or F2 opens the help page with the system's default handler for the address.
                Process.Start("http://www.software.example/html/helpdesk/Importeren_Administraties_1.htm")
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - frm_06Confirm_KeyDown"
            ErPres()
        End Try
    End Sub


    Private Sub frm_06Confirm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 920
            ErBnaam = ""
            Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Hieronder staat een samenvatting van uw selectie." & Environment.NewLine & "Klik op volgende om de import daadwerkelijk te laten beginnen."

            ' The loop never stops early, so the last selected entry wins: with entries 1 and
            ' 3 selected, the index ends at 3.
            For i As Integer = 0 To listAdministraties.Count - 1
                If listAdministraties(i).userSelected Then indexAdministratie = i
            Next
            For Each admin As objAdministratie In listAdministraties
                If admin.userSelected Then lst_WerkgeversSelected.Items.Add(admin.nummer & " " & admin.naam)
            Next

            ' The number of listed employers, not the flag, decides whether employees are shown;
            ' with one, the employees come from the entry at indexAdministratie.
            If lst_WerkgeversSelected.Items.Count = 1 Then ' het is 1 werkgevers, welke werknemers?
                lbl_WerknemersSelected.Visible = True
                lst_WerknemersSelected.Visible = True
                For Each werknemer As objWerknemer In listAdministraties(indexAdministratie).listWerknemers
                    If werknemer.userSelected Then
                        lst_WerknemersSelected.Items.Add(werknemer.nummer & " " & werknemer.naam)
                    End If
                Next
            Else
                lbl_WerknemersSelected.Visible = False
                lst_WerknemersSelected.Visible = False
            End If

        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - frm_06Confirm_Load"
            ErPres()
        End Try
    End Sub


    Private Sub frm_06Confirm_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Try

            Fase = 921
            ErBnaam = ""
            ' Separator drawn 85 pixels above the bottom of the form's outer height, up to 20
            ' pixels short of its width, on every repaint.
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - frm_06Confirm_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try

            Fase = 922
            ErBnaam = ""
            Me.Close()

        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 923
            ErBnaam = ""
            ' The same list object is handed on, so the selections made in earlier steps travel
            ' with it.
            frm_07StartImport.SetData = listAdministraties
            frm_07StartImport.Show()

            Me.Close()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 924
            ErBnaam = ""
            frm_05ImportOptions.SetData = listAdministraties
            frm_05ImportOptions.Show()

            Me.Close()
        Catch ex As Exception
            ErModule = "ElvoTo - frm_06Confirm - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub
End Class
