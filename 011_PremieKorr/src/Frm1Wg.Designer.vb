<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm1Wg
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblWg = New System.Windows.Forms.Label()
        Me.LstWg = New System.Windows.Forms.ListBox()
        Me.ChkEmpDeel = New System.Windows.Forms.CheckBox()
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblWg.AutoSize = True
        Me.lblWg.Location = New System.Drawing.Point(20, 15)
        Me.lblWg.Text = "Kies de administratie"
        Me.LstWg.Location = New System.Drawing.Point(20, 35)
        Me.LstWg.Size = New System.Drawing.Size(330, 240)
        Me.LstWg.TabIndex = 0
        Me.ChkEmpDeel.AutoSize = True
        Me.ChkEmpDeel.Location = New System.Drawing.Point(20, 285)
        Me.ChkEmpDeel.TabIndex = 1
        Me.ChkEmpDeel.Text = "Werknemersdelen ook corrigeren"
        Me.Cmd_Vorige.Location = New System.Drawing.Point(20, 315)
        Me.Cmd_Vorige.Size = New System.Drawing.Size(100, 30)
        Me.Cmd_Vorige.TabIndex = 2
        Me.Cmd_Vorige.Text = "Vorige"
        Me.cmd_Volgende.Location = New System.Drawing.Point(135, 315)
        Me.cmd_Volgende.Size = New System.Drawing.Size(100, 30)
        Me.cmd_Volgende.TabIndex = 3
        Me.cmd_Volgende.Text = "Volgende"
        Me.cmd_Einde.Location = New System.Drawing.Point(250, 315)
        Me.cmd_Einde.Size = New System.Drawing.Size(100, 30)
        Me.cmd_Einde.TabIndex = 4
        Me.cmd_Einde.Text = "Einde"
        Me.ClientSize = New System.Drawing.Size(370, 360)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWg, Me.LstWg, Me.ChkEmpDeel, Me.Cmd_Vorige, Me.cmd_Volgende, Me.cmd_Einde})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm1Wg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corrigeren geboekte premies"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblWg As System.Windows.Forms.Label
    Friend WithEvents LstWg As System.Windows.Forms.ListBox
    Friend WithEvents ChkEmpDeel As System.Windows.Forms.CheckBox
    Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
