<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPrOpslag
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.CmdPdf = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.Prev = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.SuspendLayout()
        Me.CmdPrint.Location = New System.Drawing.Point(10, 8)
        Me.CmdPrint.Size = New System.Drawing.Size(95, 28)
        Me.CmdPrint.Text = "&Print"
        Me.CmdPdf.Location = New System.Drawing.Point(115, 8)
        Me.CmdPdf.Size = New System.Drawing.Size(95, 28)
        Me.CmdPdf.Text = "P&df"
        Me.CmdTerug.Location = New System.Drawing.Point(220, 8)
        Me.CmdTerug.Size = New System.Drawing.Size(95, 28)
        Me.CmdTerug.Text = "&Terug"
        Me.Prev.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.Prev.Location = New System.Drawing.Point(10, 45)
        Me.Prev.Size = New System.Drawing.Size(780, 545)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CmdPrint, Me.CmdPdf, Me.CmdTerug, Me.Prev})
        Me.Name = "FrmPrOpslag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonsverhoging - verslag"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdPdf As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
End Class
