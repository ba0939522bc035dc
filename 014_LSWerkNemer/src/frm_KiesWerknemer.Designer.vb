<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KiesWerknemer
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerknemer = New System.Windows.Forms.Label()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.cmd_Openen = New System.Windows.Forms.Button()
        Me.cmd_Nieuw = New System.Windows.Forms.Button()
        Me.cmd_Exit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(12, 9)
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(250, 20)
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever"
        Me.lst_WerkGevers.Location = New System.Drawing.Point(12, 32)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(250, 264)
        Me.lst_WerkGevers.TabIndex = 0
        Me.lbl_KiesWerknemer.Location = New System.Drawing.Point(280, 9)
        Me.lbl_KiesWerknemer.Size = New System.Drawing.Size(250, 20)
        Me.lbl_KiesWerknemer.Text = "Kies een werknemer"
        Me.lst_WerkNemers.Location = New System.Drawing.Point(280, 32)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(250, 264)
        Me.lst_WerkNemers.TabIndex = 1
        Me.cmd_Openen.Location = New System.Drawing.Point(280, 310)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(80, 30)
        Me.cmd_Openen.TabIndex = 2
        Me.cmd_Openen.Text = "Openen"
        Me.cmd_Nieuw.Location = New System.Drawing.Point(365, 310)
        Me.cmd_Nieuw.Name = "cmd_Nieuw"
        Me.cmd_Nieuw.Size = New System.Drawing.Size(80, 30)
        Me.cmd_Nieuw.TabIndex = 3
        Me.cmd_Nieuw.Text = "Nieuw"
        Me.cmd_Exit.Location = New System.Drawing.Point(450, 310)
        Me.cmd_Exit.Name = "cmd_Exit"
        Me.cmd_Exit.Size = New System.Drawing.Size(80, 30)
        Me.cmd_Exit.TabIndex = 4
        Me.cmd_Exit.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(545, 352)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_KiesWerkgever, Me.lst_WerkGevers, Me.lbl_KiesWerknemer, Me.lst_WerkNemers, Me.cmd_Openen, Me.cmd_Nieuw, Me.cmd_Exit})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frm_KiesWerknemer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Werknemer"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_KiesWerknemer As System.Windows.Forms.Label
    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Openen As System.Windows.Forms.Button
    Friend WithEvents cmd_Nieuw As System.Windows.Forms.Button
    Friend WithEvents cmd_Exit As System.Windows.Forms.Button
End Class
