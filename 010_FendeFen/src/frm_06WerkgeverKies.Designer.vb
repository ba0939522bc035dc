<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_06WerkgeverKies
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_Betaalstaat = New System.Windows.Forms.Button()
        Me.cmd_Sepa = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 40)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(250, 264)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_Betaalstaat
        '
        Me.cmd_Betaalstaat.Location = New System.Drawing.Point(310, 40)
        Me.cmd_Betaalstaat.Name = "cmd_Betaalstaat"
        Me.cmd_Betaalstaat.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Betaalstaat.TabIndex = 1
        Me.cmd_Betaalstaat.Text = "&Betaalstaat"
        '
        'cmd_Sepa
        '
        Me.cmd_Sepa.Location = New System.Drawing.Point(310, 71)
        Me.cmd_Sepa.Name = "cmd_Sepa"
        Me.cmd_Sepa.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Sepa.TabIndex = 2
        Me.cmd_Sepa.Text = "&IBAN/BIC"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(310, 102)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "&Einde"
        '
        'frm_06WerkgeverKies
        '
        Me.ClientSize = New System.Drawing.Size(430, 330)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.cmd_Betaalstaat)
        Me.Controls.Add(Me.cmd_Sepa)
        Me.Controls.Add(Me.cmd_Einde)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frm_06WerkgeverKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Betalen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Betaalstaat As System.Windows.Forms.Button
    Friend WithEvents cmd_Sepa As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
