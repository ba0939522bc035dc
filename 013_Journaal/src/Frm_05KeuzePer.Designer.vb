<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_05KeuzePer
    Inherits Frm_KeuzePer

    Private Sub InitializeComponent()
        Me.ChkAanv = New System.Windows.Forms.CheckBox()
        Me.ChkSpec = New System.Windows.Forms.CheckBox()
        Me.ChkPagina = New System.Windows.Forms.CheckBox()
        Me.ChkEenWn = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        Me.ChkAanv.AutoSize = True
        Me.ChkAanv.Name = "ChkAanv"
        Me.ChkAanv.Location = New System.Drawing.Point(400, 220)
        Me.ChkAanv.TabIndex = 90
        Me.ChkAanv.Text = "Aanvullend journaal"
        Me.ChkSpec.AutoSize = True
        Me.ChkSpec.Name = "ChkSpec"
        Me.ChkSpec.Location = New System.Drawing.Point(400, 245)
        Me.ChkSpec.TabIndex = 91
        Me.ChkSpec.Text = "Specificatie per strook"
        Me.ChkPagina.AutoSize = True
        Me.ChkPagina.Name = "ChkPagina"
        Me.ChkPagina.Location = New System.Drawing.Point(400, 270)
        Me.ChkPagina.TabIndex = 92
        Me.ChkPagina.Text = "Pagina per periode"
        Me.ChkEenWn.AutoSize = True
        Me.ChkEenWn.Name = "ChkEenWn"
        Me.ChkEenWn.Location = New System.Drawing.Point(400, 295)
        Me.ChkEenWn.TabIndex = 93
        Me.ChkEenWn.Text = "Eén werknemer"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ChkAanv, Me.ChkSpec, Me.ChkPagina, Me.ChkEenWn})
        Me.Name = "frm_05KeuzePer"
        Me.Text = "Journaal"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ChkAanv As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSpec As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPagina As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEenWn As System.Windows.Forms.CheckBox
End Class
