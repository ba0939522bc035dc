<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_05EmpKies
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Location = New System.Drawing.Point(15, 15)
        Me.lst_WerkNemers.Size = New System.Drawing.Size(300, 290)
        Me.lst_WerkNemers.TabIndex = 0
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Location = New System.Drawing.Point(330, 15)
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "OK"
        Me.cmd_Terug.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Location = New System.Drawing.Point(330, 45)
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 2
        Me.cmd_Terug.Text = "Terug"
        Me.AcceptButton = Me.cmd_Ok
        Me.CancelButton = Me.cmd_Terug
        Me.ClientSize = New System.Drawing.Size(440, 320)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lst_WerkNemers, Me.cmd_Ok, Me.cmd_Terug})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frm_05EmpKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Journaal - kies werknemer"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lst_WerkNemers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
End Class
