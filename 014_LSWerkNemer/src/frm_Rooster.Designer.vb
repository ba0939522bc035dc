<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Rooster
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
        Me.dgv_Rooster = New System.Windows.Forms.DataGridView()
        Me.col_Dag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Uren = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Annuleer = New System.Windows.Forms.Button()
        CType(Me.dgv_Rooster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lbl_Uitleg.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Uitleg.Size = New System.Drawing.Size(260, 20)
        Me.lbl_Uitleg.Text = "Uren per dag (bijvoorbeeld 7,5)"
        Me.col_Dag.HeaderText = "Dag"
        Me.col_Dag.ReadOnly = True
        Me.col_Uren.HeaderText = "Uren"
        Me.dgv_Rooster.AllowUserToAddRows = False
        Me.dgv_Rooster.AllowUserToDeleteRows = False
        Me.dgv_Rooster.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Dag, Me.col_Uren})
        Me.dgv_Rooster.Location = New System.Drawing.Point(12, 32)
        Me.dgv_Rooster.Name = "dgv_Rooster"
        Me.dgv_Rooster.RowHeadersVisible = False
        Me.dgv_Rooster.Size = New System.Drawing.Size(260, 200)
        Me.dgv_Rooster.TabIndex = 0
        Me.cmd_Ok.Location = New System.Drawing.Point(106, 242)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "OK"
        Me.cmd_Annuleer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Annuleer.Location = New System.Drawing.Point(192, 242)
        Me.cmd_Annuleer.Name = "cmd_Annuleer"
        Me.cmd_Annuleer.Size = New System.Drawing.Size(80, 28)
        Me.cmd_Annuleer.TabIndex = 2
        Me.cmd_Annuleer.Text = "Annuleren"
        Me.CancelButton = Me.cmd_Annuleer
        Me.ClientSize = New System.Drawing.Size(284, 282)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Uitleg, Me.dgv_Rooster, Me.cmd_Ok, Me.cmd_Annuleer})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Rooster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rooster"
        CType(Me.dgv_Rooster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Uitleg As System.Windows.Forms.Label
    Friend WithEvents dgv_Rooster As System.Windows.Forms.DataGridView
    Friend WithEvents col_Dag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Uren As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Annuleer As System.Windows.Forms.Button
End Class
