<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NweNr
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
        Me.lbl_Nummer = New System.Windows.Forms.Label()
        Me.txt_Nummer = New System.Windows.Forms.TextBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Annuleer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_Nummer.Location = New System.Drawing.Point(12, 15)
        Me.lbl_Nummer.Size = New System.Drawing.Size(170, 20)
        Me.lbl_Nummer.Text = "Nummer nieuwe werknemer"
        Me.txt_Nummer.Location = New System.Drawing.Point(190, 12)
        Me.txt_Nummer.MaxLength = 4
        Me.txt_Nummer.Name = "txt_Nummer"
        Me.txt_Nummer.Size = New System.Drawing.Size(60, 20)
        Me.txt_Nummer.TabIndex = 0
        Me.cmd_Ok.Location = New System.Drawing.Point(90, 50)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "Aanmaken"
        Me.cmd_Annuleer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Annuleer.Location = New System.Drawing.Point(175, 50)
        Me.cmd_Annuleer.Name = "cmd_Annuleer"
        Me.cmd_Annuleer.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Annuleer.TabIndex = 2
        Me.cmd_Annuleer.Text = "Annuleren"
        Me.AcceptButton = Me.cmd_Ok
        Me.CancelButton = Me.cmd_Annuleer
        Me.ClientSize = New System.Drawing.Size(270, 90)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Nummer, Me.txt_Nummer, Me.cmd_Ok, Me.cmd_Annuleer})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_NweNr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nieuwe werknemer"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Nummer As System.Windows.Forms.Label
    Friend WithEvents txt_Nummer As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Annuleer As System.Windows.Forms.Button
End Class
