<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_KiesWerkgever
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.chk_Master = New System.Windows.Forms.CheckBox()
        Me.cmd_LoonCodes = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(20, 15)
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        Me.lst_WerkGevers.Location = New System.Drawing.Point(20, 35)
        Me.lst_WerkGevers.Size = New System.Drawing.Size(300, 240)
        Me.lst_WerkGevers.TabIndex = 0
        Me.chk_Master.AutoSize = True
        Me.chk_Master.Location = New System.Drawing.Point(20, 285)
        Me.chk_Master.TabIndex = 1
        Me.chk_Master.Text = "Mastertabel looncodes muteren"
        Me.cmd_LoonCodes.Location = New System.Drawing.Point(20, 315)
        Me.cmd_LoonCodes.Size = New System.Drawing.Size(140, 30)
        Me.cmd_LoonCodes.TabIndex = 2
        Me.cmd_LoonCodes.Text = "Looncodes"
        Me.cmd_Einde.Location = New System.Drawing.Point(180, 315)
        Me.cmd_Einde.Size = New System.Drawing.Size(140, 30)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(340, 360)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_WerkGever, Me.lst_WerkGevers, Me.chk_Master, Me.cmd_LoonCodes, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_KiesWerkgever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Looncodes - kies werkgever"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents chk_Master As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_LoonCodes As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
