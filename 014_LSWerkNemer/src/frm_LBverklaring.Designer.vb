<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LBverklaring
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Uitleg = New System.Windows.Forms.Label()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.sfd_Pdf = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        Me.lbl_Uitleg.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Uitleg.Size = New System.Drawing.Size(300, 48)
        Me.lbl_Uitleg.Text = "Opgaaf gegevens voor de loonheffingen, ingevuld met de gegevens van de werknemer, om te laten tekenen."
        Me.cmd_Print.Location = New System.Drawing.Point(12, 62)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(95, 30)
        Me.cmd_Print.TabIndex = 0
        Me.cmd_Print.Text = "Afdrukken"
        Me.cmd_PDF.Location = New System.Drawing.Point(114, 62)
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Size = New System.Drawing.Size(95, 30)
        Me.cmd_PDF.TabIndex = 1
        Me.cmd_PDF.Text = "PDF"
        Me.cmd_Terug.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Terug.Location = New System.Drawing.Point(216, 62)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 30)
        Me.cmd_Terug.TabIndex = 2
        Me.cmd_Terug.Text = "Terug"
        Me.sfd_Pdf.Filter = "PDF bestanden (*.pdf)|*.pdf"
        Me.CancelButton = Me.cmd_Terug
        Me.ClientSize = New System.Drawing.Size(324, 104)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Uitleg, Me.cmd_Print, Me.cmd_PDF, Me.cmd_Terug})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LBverklaring"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonbelastingverklaring"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Uitleg As System.Windows.Forms.Label
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents sfd_Pdf As System.Windows.Forms.SaveFileDialog
End Class
