<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm3Doen
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.LA = New System.Windows.Forms.ListBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_FormTitle.Location = New System.Drawing.Point(20, 15)
        Me.lbl_FormTitle.Size = New System.Drawing.Size(535, 30)
        Me.LA.Location = New System.Drawing.Point(20, 50)
        Me.LA.Size = New System.Drawing.Size(535, 225)
        Me.CmdCancel.Location = New System.Drawing.Point(460, 290)
        Me.CmdCancel.Size = New System.Drawing.Size(95, 25)
        Me.CmdCancel.Text = "Sluiten"
        Me.ClientSize = New System.Drawing.Size(578, 330)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_FormTitle, Me.LA, Me.CmdCancel})
        Me.Name = "Frm3Doen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzigen periodedatum"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents LA As System.Windows.Forms.ListBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class
