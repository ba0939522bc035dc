<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmpKies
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEmpKies))
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.lbl_Aanmaken = New System.Windows.Forms.Label()
        Me.lbl_Tip = New System.Windows.Forms.Label()
        Me.cmd_PerKill = New System.Windows.Forms.Button()
        Me.cmd_Exit = New System.Windows.Forms.Button()
        Me.cmd_Openen = New System.Windows.Forms.Button()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesZoek = New System.Windows.Forms.Label()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.cmd_WgEmp = New System.Windows.Forms.Button()
        Me.cmd_AllesKill = New System.Windows.Forms.Button()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.PB1 = New System.Windows.Forms.ProgressBar()
        Me.grp_Werknemers.SuspendLayout()
        Me.grp_Werkgevers.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 59)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 134)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(244, 201)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werknemers.TabIndex = 38
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(23, 36)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerknemerNaam.TabIndex = 2
        Me.rdb_WerknemerNaam.TabStop = True
        Me.rdb_WerknemerNaam.Text = "Op naam"
        Me.rdb_WerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerNummer
        '
        Me.rdb_WerknemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNummer.Location = New System.Drawing.Point(23, 17)
        Me.rdb_WerknemerNummer.Name = "rdb_WerknemerNummer"
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 201)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 37
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(18, 36)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(18, 17)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'lbl_Aanmaken
        '
        Me.lbl_Aanmaken.AutoSize = True
        Me.lbl_Aanmaken.Location = New System.Drawing.Point(247, 218)
        Me.lbl_Aanmaken.Name = "lbl_Aanmaken"
        Me.lbl_Aanmaken.Size = New System.Drawing.Size(144, 39)
        Me.lbl_Aanmaken.TabIndex = 35
        Me.lbl_Aanmaken.Text = "Geef een uniek nummer van " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4 posities en klik op de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "butto" &
    "n Aanmaken >>>>>>"
        Me.lbl_Aanmaken.Visible = False
        '
        'lbl_Tip
        '
        Me.lbl_Tip.AutoSize = True
        Me.lbl_Tip.Location = New System.Drawing.Point(30, 59)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(186, 117)
        Me.lbl_Tip.TabIndex = 34
        Me.lbl_Tip.Text = resources.GetString("lbl_Tip.Text")
        Me.lbl_Tip.Visible = False
        '
        'cmd_PerKill
        '
        Me.cmd_PerKill.Location = New System.Drawing.Point(447, 64)
        Me.cmd_PerKill.Name = "cmd_PerKill"
        Me.cmd_PerKill.Size = New System.Drawing.Size(95, 38)
        Me.cmd_PerKill.TabIndex = 4
        Me.cmd_PerKill.Text = "&Periode verwijderen"
        Me.cmd_PerKill.UseVisualStyleBackColor = True
        '
        'cmd_Exit
        '
        Me.cmd_Exit.Location = New System.Drawing.Point(447, 182)
        Me.cmd_Exit.Name = "cmd_Exit"
        Me.cmd_Exit.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Exit.TabIndex = 7
        Me.cmd_Exit.Text = "&Einde"
        Me.cmd_Exit.UseVisualStyleBackColor = True
        '
        'cmd_Openen
        '
        Me.cmd_Openen.Location = New System.Drawing.Point(447, 35)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Openen.TabIndex = 3
        Me.cmd_Openen.Text = "&Openen"
        Me.cmd_Openen.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(244, 35)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 1
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(244, 59)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(180, 134)
        Me.lst_WerkNemers.TabIndex = 2
        '
        'lbl_KiesZoek
        '
        Me.lbl_KiesZoek.AutoSize = True
        Me.lbl_KiesZoek.Location = New System.Drawing.Point(241, 19)
        Me.lbl_KiesZoek.Name = "lbl_KiesZoek"
        Me.lbl_KiesZoek.Size = New System.Drawing.Size(141, 13)
        Me.lbl_KiesZoek.TabIndex = 25
        Me.lbl_KiesZoek.Text = "Kies of zoek een werknemer"
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 19)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 23
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'cmd_WgEmp
        '
        Me.cmd_WgEmp.Location = New System.Drawing.Point(481, 237)
        Me.cmd_WgEmp.Name = "cmd_WgEmp"
        Me.cmd_WgEmp.Size = New System.Drawing.Size(95, 55)
        Me.cmd_WgEmp.TabIndex = 6
        Me.cmd_WgEmp.Text = "Werkgevers en werknemers verwijderen"
        Me.cmd_WgEmp.UseVisualStyleBackColor = True
        Me.cmd_WgEmp.Visible = False
        '
        'cmd_AllesKill
        '
        Me.cmd_AllesKill.Location = New System.Drawing.Point(447, 108)
        Me.cmd_AllesKill.Name = "cmd_AllesKill"
        Me.cmd_AllesKill.Size = New System.Drawing.Size(95, 68)
        Me.cmd_AllesKill.TabIndex = 5
        Me.cmd_AllesKill.Text = "Alle boekingen van alle perioden verwijderen."
        Me.cmd_AllesKill.UseVisualStyleBackColor = True
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 35)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 39
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(33, 279)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(390, 13)
        Me.PB1.TabIndex = 40
        Me.PB1.Visible = False
        '
        'FrmEmpKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 299)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.cmd_AllesKill)
        Me.Controls.Add(Me.cmd_WgEmp)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lbl_Aanmaken)
        Me.Controls.Add(Me.lbl_Tip)
        Me.Controls.Add(Me.cmd_PerKill)
        Me.Controls.Add(Me.cmd_Exit)
        Me.Controls.Add(Me.cmd_Openen)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.lbl_KiesZoek)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmEmpKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verwijderen boekingen"
        Me.grp_Werknemers.ResumeLayout(False)
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lst_WerkGevers As ListBox
    Friend WithEvents grp_Werknemers As GroupBox
    Friend WithEvents rdb_WerknemerNaam As RadioButton
    Friend WithEvents rdb_WerknemerNummer As RadioButton
    Friend WithEvents grp_Werkgevers As GroupBox
    Friend WithEvents rdb_WerkgeverNaam As RadioButton
    Friend WithEvents rdb_WerkGeverNummer As RadioButton
    Friend WithEvents lbl_Aanmaken As Label
    Friend WithEvents lbl_Tip As Label
    Friend WithEvents cmd_PerKill As Button
    Friend WithEvents cmd_Exit As Button
    Friend WithEvents cmd_Openen As Button
    Friend WithEvents txt_Zoek As TextBox
    Friend WithEvents lst_WerkNemers As ListBox
    Friend WithEvents lbl_KiesZoek As Label
    Friend WithEvents lbl_KiesWerkgever As Label
    Friend WithEvents cmd_WgEmp As Button
    Friend WithEvents cmd_AllesKill As Button
    Friend WithEvents txt_ZoekWg As TextBox
    Friend WithEvents PB1 As ProgressBar
End Class
