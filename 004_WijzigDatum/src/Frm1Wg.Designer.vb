<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm1Wg
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblWg = New System.Windows.Forms.Label()
        Me.LstWg = New System.Windows.Forms.ListBox()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblWg.AutoSize = True
        Me.lblWg.Location = New System.Drawing.Point(20, 15)
        Me.lblWg.Text = "Kies de administratie"
        Me.LstWg.Location = New System.Drawing.Point(20, 35)
        Me.LstWg.Size = New System.Drawing.Size(300, 240)
        Me.LstWg.TabIndex = 0
        Me.cmd_Volgende.Location = New System.Drawing.Point(20, 290)
        Me.cmd_Volgende.Size = New System.Drawing.Size(140, 30)
        Me.cmd_Volgende.TabIndex = 1
        Me.cmd_Volgende.Text = "Volgende"
        Me.cmd_Einde.Location = New System.Drawing.Point(180, 290)
        Me.cmd_Einde.Size = New System.Drawing.Size(140, 30)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(340, 335)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWg, Me.LstWg, Me.cmd_Volgende, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm1Wg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzigen periodedatum"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblWg As System.Windows.Forms.Label
    Friend WithEvents LstWg As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
