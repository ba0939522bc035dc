<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPrES
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.CmdPdf = New System.Windows.Forms.Button()
        Me.CmdMail = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.Prev = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.SuspendLayout()
        Me.CmdPrint.Location = New System.Drawing.Point(10, 8)
        Me.CmdPrint.Size = New System.Drawing.Size(95, 28)
        Me.CmdPrint.Text = "&Print"
        Me.CmdPdf.Location = New System.Drawing.Point(115, 8)
        Me.CmdPdf.Size = New System.Drawing.Size(95, 28)
        Me.CmdPdf.Text = "P&df"
        Me.CmdMail.Location = New System.Drawing.Point(220, 8)
        Me.CmdMail.Size = New System.Drawing.Size(95, 28)
        Me.CmdMail.Text = "&E-mail"
        Me.CmdTerug.Location = New System.Drawing.Point(325, 8)
        Me.CmdTerug.Size = New System.Drawing.Size(95, 28)
        Me.CmdTerug.Text = "&Terug"
        Me.Prev.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.Prev.Location = New System.Drawing.Point(10, 45)
        Me.Prev.Size = New System.Drawing.Size(880, 545)
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CmdPrint, Me.CmdPdf, Me.CmdMail, Me.CmdTerug, Me.Prev})
        Me.Name = "FrmPrES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdPdf As System.Windows.Forms.Button
    Friend WithEvents CmdMail As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
End Class
