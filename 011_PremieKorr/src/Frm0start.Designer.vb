<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm0start
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_FormTitle.Location = New System.Drawing.Point(20, 15)
        Me.lbl_FormTitle.Size = New System.Drawing.Size(540, 80)
        Me.cmd_Volgende.Location = New System.Drawing.Point(300, 110)
        Me.cmd_Volgende.Size = New System.Drawing.Size(120, 30)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "Volgende"
        Me.cmd_Einde.Location = New System.Drawing.Point(440, 110)
        Me.cmd_Einde.Size = New System.Drawing.Size(120, 30)
        Me.cmd_Einde.TabIndex = 1
        Me.cmd_Einde.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(580, 155)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_FormTitle, Me.cmd_Volgende, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm0start"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corrigeren geboekte premies"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
