<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_VPAard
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
        Me.lbl_Aard = New System.Windows.Forms.Label()
        Me.lst_Aard = New System.Windows.Forms.ListBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbl_Aard.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Aard.Size = New System.Drawing.Size(220, 20)
        Me.lbl_Aard.Text = "Aard van de melding"
        Me.lst_Aard.Items.AddRange(New Object() {"1 Aanmelding", "2 Wijziging", "3 Afmelding"})
        Me.lst_Aard.Location = New System.Drawing.Point(12, 32)
        Me.lst_Aard.Name = "lst_Aard"
        Me.lst_Aard.Size = New System.Drawing.Size(220, 56)
        Me.lst_Aard.TabIndex = 0
        Me.cmd_Ok.Location = New System.Drawing.Point(152, 96)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "OK"
        Me.AcceptButton = Me.cmd_Ok
        Me.ClientSize = New System.Drawing.Size(244, 134)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Aard, Me.lst_Aard, Me.cmd_Ok})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_VPAard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melding VPmeld/Plato"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Aard As System.Windows.Forms.Label
    Friend WithEvents lst_Aard As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
End Class
