<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_WerkgeverKies
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_Open = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Location = New System.Drawing.Point(20, 20)
        Me.lst_WerkGevers.Size = New System.Drawing.Size(300, 250)
        Me.lst_WerkGevers.TabIndex = 0
        Me.cmd_Open.Name = "cmd_Open"
        Me.cmd_Open.Location = New System.Drawing.Point(20, 285)
        Me.cmd_Open.Size = New System.Drawing.Size(140, 30)
        Me.cmd_Open.TabIndex = 1
        Me.cmd_Open.Text = "PAWW"
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Location = New System.Drawing.Point(180, 285)
        Me.cmd_Einde.Size = New System.Drawing.Size(140, 30)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(340, 330)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lst_WerkGevers, Me.cmd_Open, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_WerkgeverKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spaww - kies werkgever"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Open As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
