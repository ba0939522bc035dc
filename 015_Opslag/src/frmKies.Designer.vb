<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKies
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.rdb_Alle = New System.Windows.Forms.RadioButton()
        Me.rdb_Een = New System.Windows.Forms.RadioButton()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.cmd_Verder = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lst_WerkGevers.Location = New System.Drawing.Point(15, 15)
        Me.lst_WerkGevers.Size = New System.Drawing.Size(280, 290)
        Me.lst_WerkGevers.TabIndex = 0
        Me.rdb_Alle.AutoSize = True
        Me.rdb_Alle.Checked = True
        Me.rdb_Alle.Location = New System.Drawing.Point(310, 15)
        Me.rdb_Alle.TabIndex = 1
        Me.rdb_Alle.Text = "Alle werknemers"
        Me.rdb_Een.AutoSize = True
        Me.rdb_Een.Location = New System.Drawing.Point(450, 15)
        Me.rdb_Een.TabIndex = 2
        Me.rdb_Een.Text = "Eén werknemer"
        Me.lst_WerkNemers.Location = New System.Drawing.Point(310, 40)
        Me.lst_WerkNemers.Size = New System.Drawing.Size(280, 265)
        Me.lst_WerkNemers.TabIndex = 3
        Me.cmd_Verder.Location = New System.Drawing.Point(310, 315)
        Me.cmd_Verder.Size = New System.Drawing.Size(135, 30)
        Me.cmd_Verder.TabIndex = 4
        Me.cmd_Verder.Text = "&Verder"
        Me.cmd_Einde.Location = New System.Drawing.Point(455, 315)
        Me.cmd_Einde.Size = New System.Drawing.Size(135, 30)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Einde"
        Me.ClientSize = New System.Drawing.Size(605, 360)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lst_WerkGevers, Me.rdb_Alle, Me.rdb_Een, Me.lst_WerkNemers, Me.cmd_Verder, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonsverhoging - kies werkgever en werknemers"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents rdb_Alle As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Een As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Verder As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
