<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_PrintPaww
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Sepa = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cpp_PrintPreview = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.sfd_Opslaan = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Location = New System.Drawing.Point(10, 10)
        Me.cmd_Print.Size = New System.Drawing.Size(90, 30)
        Me.cmd_Print.Text = "Printen"
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Location = New System.Drawing.Point(110, 10)
        Me.cmd_PDF.Size = New System.Drawing.Size(90, 30)
        Me.cmd_PDF.Text = "Pdf"
        Me.cmd_Sepa.Enabled = False
        Me.cmd_Sepa.Name = "cmd_Sepa"
        Me.cmd_Sepa.Location = New System.Drawing.Point(210, 10)
        Me.cmd_Sepa.Size = New System.Drawing.Size(90, 30)
        Me.cmd_Sepa.Text = "Sepa"
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Location = New System.Drawing.Point(310, 10)
        Me.cmd_Terug.Size = New System.Drawing.Size(90, 30)
        Me.cmd_Terug.Text = "Terug"
        Me.cpp_PrintPreview.Name = "cpp_PrintPreview"
        Me.cpp_PrintPreview.Location = New System.Drawing.Point(10, 50)
        Me.ClientSize = New System.Drawing.Size(900, 700)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmd_Print, Me.cmd_PDF, Me.cmd_Sepa, Me.cmd_Terug, Me.cpp_PrintPreview})
        Me.Name = "Frm_PrintPaww"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PAWW-overzicht"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Sepa As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cpp_PrintPreview As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents sfd_Opslaan As System.Windows.Forms.SaveFileDialog
End Class
