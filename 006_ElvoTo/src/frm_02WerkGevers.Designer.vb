<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_02WerkGevers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_02WerkGevers))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.lbl_WerkGevers = New System.Windows.Forms.Label()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.lbl_Geweigerd = New System.Windows.Forms.Label()
        Me.lst_Geweigerd = New System.Windows.Forms.ListBox()
        Me.lbl_Uitleg1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 88)
        Me.Panel1.TabIndex = 34
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(36, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "form 2"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(265, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 40
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(467, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        Me.cmd_Volgende.Visible = False
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 38
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'cmd_Vorige
        '
        Me.cmd_Vorige.Location = New System.Drawing.Point(366, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vorige.TabIndex = 41
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'lbl_WerkGevers
        '
        Me.lbl_WerkGevers.AutoSize = True
        Me.lbl_WerkGevers.Location = New System.Drawing.Point(13, 99)
        Me.lbl_WerkGevers.Name = "lbl_WerkGevers"
        Me.lbl_WerkGevers.Size = New System.Drawing.Size(211, 13)
        Me.lbl_WerkGevers.TabIndex = 42
        Me.lbl_WerkGevers.Text = "Geaccepteerde administraties (werkgevers)"
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(16, 116)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(429, 82)
        Me.lst_Werkgevers.TabIndex = 43
        '
        'lbl_Geweigerd
        '
        Me.lbl_Geweigerd.AutoSize = True
        Me.lbl_Geweigerd.Location = New System.Drawing.Point(13, 205)
        Me.lbl_Geweigerd.Name = "lbl_Geweigerd"
        Me.lbl_Geweigerd.Size = New System.Drawing.Size(185, 13)
        Me.lbl_Geweigerd.TabIndex = 44
        Me.lbl_Geweigerd.Text = "Geweigderde mappen (subdirectories)"
        '
        'lst_Geweigerd
        '
        Me.lst_Geweigerd.FormattingEnabled = True
        Me.lst_Geweigerd.Location = New System.Drawing.Point(16, 221)
        Me.lst_Geweigerd.Name = "lst_Geweigerd"
        Me.lst_Geweigerd.Size = New System.Drawing.Size(429, 43)
        Me.lst_Geweigerd.TabIndex = 45
        '
        'lbl_Uitleg1
        '
        Me.lbl_Uitleg1.AutoSize = True
        Me.lbl_Uitleg1.Location = New System.Drawing.Point(13, 269)
        Me.lbl_Uitleg1.Name = "lbl_Uitleg1"
        Me.lbl_Uitleg1.Size = New System.Drawing.Size(307, 13)
        Me.lbl_Uitleg1.TabIndex = 46
        Me.lbl_Uitleg1.Text = "1 = Geen werkgevers- of werknemersbestand gevonden in map"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 285)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(415, 13)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "2 = Wel werkgever maar de datum van de slips ligt niet in vorig jaar. Zie bestand" & _
            "snaam"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 301)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "5 = Vreemde waarde gevonden in bestand Slips. Bel Renvofen"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(467, 331)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(95, 23)
        Me.btnStart.TabIndex = 49
        Me.btnStart.Text = "&Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'frm_02WerkGevers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_Uitleg1)
        Me.Controls.Add(Me.lst_Geweigerd)
        Me.Controls.Add(Me.lbl_Geweigerd)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.lbl_WerkGevers)
        Me.Controls.Add(Me.cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_02WerkGevers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents lbl_WerkGevers As System.Windows.Forms.Label
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Geweigerd As System.Windows.Forms.Label
    Friend WithEvents lst_Geweigerd As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Uitleg1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
End Class
