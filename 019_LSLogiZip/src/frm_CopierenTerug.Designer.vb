<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CopierenTerug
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
        Me.lbl_Bron = New System.Windows.Forms.Label()
        Me.txt_Bron = New System.Windows.Forms.TextBox()
        Me.cmd_Dir = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Bestemming = New System.Windows.Forms.TextBox()
        Me.lbl_Administraties = New System.Windows.Forms.Label()
        Me.lst_Administraties = New System.Windows.Forms.ListBox()
        Me.cmd_Terugzetten = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.fbd_GetBron = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        Me.lbl_Bron.Name = "lbl_Bron"
        Me.lbl_Bron.AutoSize = True
        Me.lbl_Bron.Location = New System.Drawing.Point(22, 21)
        Me.lbl_Bron.Text = "Bron"
        Me.txt_Bron.Name = "txt_Bron"
        Me.txt_Bron.Enabled = False
        Me.txt_Bron.Location = New System.Drawing.Point(100, 18)
        Me.txt_Bron.Size = New System.Drawing.Size(327, 20)
        Me.cmd_Dir.Name = "cmd_Dir"
        Me.cmd_Dir.Location = New System.Drawing.Point(435, 18)
        Me.cmd_Dir.Size = New System.Drawing.Size(22, 20)
        Me.cmd_Dir.Text = "..."
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 47)
        Me.Label1.Text = "Bestemming"
        Me.txt_Bestemming.Name = "txt_Bestemming"
        Me.txt_Bestemming.Enabled = False
        Me.txt_Bestemming.Location = New System.Drawing.Point(100, 44)
        Me.txt_Bestemming.Size = New System.Drawing.Size(327, 20)
        Me.lbl_Administraties.Name = "lbl_Administraties"
        Me.lbl_Administraties.AutoSize = True
        Me.lbl_Administraties.Location = New System.Drawing.Point(22, 80)
        Me.lbl_Administraties.Text = "Administraties"
        Me.lst_Administraties.Name = "lst_Administraties"
        Me.lst_Administraties.Location = New System.Drawing.Point(25, 96)
        Me.lst_Administraties.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Administraties.Size = New System.Drawing.Size(199, 173)
        Me.lst_Administraties.Sorted = True
        Me.cmd_Terugzetten.Name = "cmd_Terugzetten"
        Me.cmd_Terugzetten.Location = New System.Drawing.Point(508, 18)
        Me.cmd_Terugzetten.Size = New System.Drawing.Size(107, 35)
        Me.cmd_Terugzetten.Text = "&Administratie(s) terugzetten"
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Location = New System.Drawing.Point(508, 59)
        Me.cmd_Terug.Size = New System.Drawing.Size(107, 23)
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Location = New System.Drawing.Point(508, 88)
        Me.cmd_Einde.Size = New System.Drawing.Size(107, 23)
        Me.cmd_Einde.Text = "&Einde"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 290)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_Bron, Me.txt_Bron, Me.cmd_Dir, Me.Label1, Me.txt_Bestemming,
            Me.lbl_Administraties, Me.lst_Administraties, Me.cmd_Terugzetten, Me.cmd_Terug, Me.cmd_Einde})
        Me.Name = "frm_CopierenTerug"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kopie terugzetten"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lbl_Bron As System.Windows.Forms.Label
    Friend WithEvents txt_Bron As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Dir As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Bestemming As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Administraties As System.Windows.Forms.Label
    Friend WithEvents lst_Administraties As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Terugzetten As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents fbd_GetBron As System.Windows.Forms.FolderBrowserDialog
End Class
