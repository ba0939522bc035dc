<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Cumulatieven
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
        Me.dgv_Cumulatieven = New System.Windows.Forms.DataGridView()
        Me.col_Omschrijving = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Waarde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Annuleer = New System.Windows.Forms.Button()
        CType(Me.dgv_Cumulatieven, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lbl_Uitleg.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Uitleg.Size = New System.Drawing.Size(380, 20)
        Me.lbl_Uitleg.Text = "Cumulatieven voorafgaand aan de eerste boeking"
        Me.col_Omschrijving.HeaderText = "Omschrijving"
        Me.col_Omschrijving.ReadOnly = True
        Me.col_Omschrijving.Width = 250
        Me.col_Waarde.HeaderText = "Waarde"
        Me.dgv_Cumulatieven.AllowUserToAddRows = False
        Me.dgv_Cumulatieven.AllowUserToDeleteRows = False
        Me.dgv_Cumulatieven.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Omschrijving, Me.col_Waarde})
        Me.dgv_Cumulatieven.Location = New System.Drawing.Point(12, 32)
        Me.dgv_Cumulatieven.Name = "dgv_Cumulatieven"
        Me.dgv_Cumulatieven.RowHeadersVisible = False
        Me.dgv_Cumulatieven.Size = New System.Drawing.Size(380, 400)
        Me.dgv_Cumulatieven.TabIndex = 0
        Me.cmd_Ok.Location = New System.Drawing.Point(226, 442)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "OK"
        Me.cmd_Annuleer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Annuleer.Location = New System.Drawing.Point(312, 442)
        Me.cmd_Annuleer.Name = "cmd_Annuleer"
        Me.cmd_Annuleer.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Annuleer.TabIndex = 2
        Me.cmd_Annuleer.Text = "Annuleren"
        Me.CancelButton = Me.cmd_Annuleer
        Me.ClientSize = New System.Drawing.Size(404, 482)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Uitleg, Me.dgv_Cumulatieven, Me.cmd_Ok, Me.cmd_Annuleer})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Cumulatieven"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cumulatieven"
        CType(Me.dgv_Cumulatieven, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Uitleg As System.Windows.Forms.Label
    Friend WithEvents dgv_Cumulatieven As System.Windows.Forms.DataGridView
    Friend WithEvents col_Omschrijving As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Waarde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Annuleer As System.Windows.Forms.Button
End Class
