<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_05ImportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_05ImportOptions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.chk_ImportOntslag = New System.Windows.Forms.CheckBox()
        Me.chk_ImportJaarloon = New System.Windows.Forms.CheckBox()
        Me.chk_ImportCumulatieven = New System.Windows.Forms.CheckBox()
        Me.chk_ImportVakantieGeld = New System.Windows.Forms.CheckBox()
        Me.chk_ImportSnipperDagen = New System.Windows.Forms.CheckBox()
        Me.cmd_Toggle = New System.Windows.Forms.Button()
        Me.chk_ImportVpDoen = New System.Windows.Forms.CheckBox()
        Me.chk_ImportVolDoen = New System.Windows.Forms.CheckBox()
        Me.chk_ImportFixKop = New System.Windows.Forms.CheckBox()
        Me.chk_ImportLayout = New System.Windows.Forms.CheckBox()
        Me.chk_ImportWachtwoord = New System.Windows.Forms.CheckBox()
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
        Me.Panel1.TabIndex = 37
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(36, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "form 5"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(469, 10)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Vorige
        '
        Me.cmd_Vorige.Location = New System.Drawing.Point(368, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vorige.TabIndex = 49
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(267, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 48
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(469, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 46
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'chk_ImportOntslag
        '
        Me.chk_ImportOntslag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportOntslag.Location = New System.Drawing.Point(54, 98)
        Me.chk_ImportOntslag.Name = "chk_ImportOntslag"
        Me.chk_ImportOntslag.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportOntslag.TabIndex = 50
        Me.chk_ImportOntslag.Text = "Ontslagen werknemers niet importeren"
        Me.chk_ImportOntslag.UseVisualStyleBackColor = True
        '
        'chk_ImportJaarloon
        '
        Me.chk_ImportJaarloon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportJaarloon.Location = New System.Drawing.Point(54, 119)
        Me.chk_ImportJaarloon.Name = "chk_ImportJaarloon"
        Me.chk_ImportJaarloon.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportJaarloon.TabIndex = 52
        Me.chk_ImportJaarloon.Text = "Jaarloon voor de loonheffingen vaststellen"
        Me.chk_ImportJaarloon.UseVisualStyleBackColor = True
        '
        'chk_ImportCumulatieven
        '
        Me.chk_ImportCumulatieven.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportCumulatieven.Location = New System.Drawing.Point(54, 140)
        Me.chk_ImportCumulatieven.Name = "chk_ImportCumulatieven"
        Me.chk_ImportCumulatieven.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportCumulatieven.TabIndex = 54
        Me.chk_ImportCumulatieven.Text = "Cumulatieven nulstellen"
        Me.chk_ImportCumulatieven.UseVisualStyleBackColor = True
        '
        'chk_ImportVakantieGeld
        '
        Me.chk_ImportVakantieGeld.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportVakantieGeld.Location = New System.Drawing.Point(54, 161)
        Me.chk_ImportVakantieGeld.Name = "chk_ImportVakantieGeld"
        Me.chk_ImportVakantieGeld.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportVakantieGeld.TabIndex = 56
        Me.chk_ImportVakantieGeld.Text = "Reserveringen meenemen"
        Me.chk_ImportVakantieGeld.UseVisualStyleBackColor = True
        '
        'chk_ImportSnipperDagen
        '
        Me.chk_ImportSnipperDagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportSnipperDagen.Location = New System.Drawing.Point(54, 310)
        Me.chk_ImportSnipperDagen.Name = "chk_ImportSnipperDagen"
        Me.chk_ImportSnipperDagen.Size = New System.Drawing.Size(291, 17)
        Me.chk_ImportSnipperDagen.TabIndex = 58
        Me.chk_ImportSnipperDagen.Text = "Vakantie- / snipperdagen meenemen"
        Me.chk_ImportSnipperDagen.UseVisualStyleBackColor = True
        Me.chk_ImportSnipperDagen.Visible = False
        '
        'cmd_Toggle
        '
        Me.cmd_Toggle.Location = New System.Drawing.Point(111, 331)
        Me.cmd_Toggle.Name = "cmd_Toggle"
        Me.cmd_Toggle.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Toggle.TabIndex = 60
        Me.cmd_Toggle.Text = "Alle&s Aan/Uit"
        Me.cmd_Toggle.UseVisualStyleBackColor = True
        '
        'chk_ImportVpDoen
        '
        Me.chk_ImportVpDoen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportVpDoen.Location = New System.Drawing.Point(54, 182)
        Me.chk_ImportVpDoen.Name = "chk_ImportVpDoen"
        Me.chk_ImportVpDoen.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportVpDoen.TabIndex = 61
        Me.chk_ImportVpDoen.Text = "Inhoudingen meteen bijwerken middels fondsenlijsten"
        Me.chk_ImportVpDoen.UseVisualStyleBackColor = True
        '
        'chk_ImportVolDoen
        '
        Me.chk_ImportVolDoen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportVolDoen.Location = New System.Drawing.Point(54, 287)
        Me.chk_ImportVolDoen.Name = "chk_ImportVolDoen"
        Me.chk_ImportVolDoen.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportVolDoen.TabIndex = 63
        Me.chk_ImportVolDoen.Text = "Vast overeengekomen loon berekenen (mits vorig jaar gevuld)"
        Me.chk_ImportVolDoen.UseVisualStyleBackColor = True
        Me.chk_ImportVolDoen.Visible = False
        '
        'chk_ImportFixKop
        '
        Me.chk_ImportFixKop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportFixKop.Location = New System.Drawing.Point(54, 205)
        Me.chk_ImportFixKop.Name = "chk_ImportFixKop"
        Me.chk_ImportFixKop.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportFixKop.TabIndex = 65
        Me.chk_ImportFixKop.Text = "Masterbestanden (looncode/grootboek) enz. meekopiëren"
        Me.chk_ImportFixKop.UseVisualStyleBackColor = True
        '
        'chk_ImportLayout
        '
        Me.chk_ImportLayout.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportLayout.Location = New System.Drawing.Point(54, 228)
        Me.chk_ImportLayout.Name = "chk_ImportLayout"
        Me.chk_ImportLayout.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportLayout.TabIndex = 67
        Me.chk_ImportLayout.Text = "Lay-out bestand meenemen"
        Me.chk_ImportLayout.UseVisualStyleBackColor = True
        '
        'chk_ImportWachtwoord
        '
        Me.chk_ImportWachtwoord.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ImportWachtwoord.Location = New System.Drawing.Point(54, 251)
        Me.chk_ImportWachtwoord.Name = "chk_ImportWachtwoord"
        Me.chk_ImportWachtwoord.Size = New System.Drawing.Size(367, 17)
        Me.chk_ImportWachtwoord.TabIndex = 69
        Me.chk_ImportWachtwoord.Text = "Printernaam en Wachtwoord (indien gebruikt) meenemen"
        Me.chk_ImportWachtwoord.UseVisualStyleBackColor = True
        '
        'frm_05ImportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.chk_ImportWachtwoord)
        Me.Controls.Add(Me.chk_ImportLayout)
        Me.Controls.Add(Me.chk_ImportFixKop)
        Me.Controls.Add(Me.chk_ImportVolDoen)
        Me.Controls.Add(Me.chk_ImportVpDoen)
        Me.Controls.Add(Me.cmd_Toggle)
        Me.Controls.Add(Me.chk_ImportSnipperDagen)
        Me.Controls.Add(Me.chk_ImportVakantieGeld)
        Me.Controls.Add(Me.chk_ImportCumulatieven)
        Me.Controls.Add(Me.chk_ImportJaarloon)
        Me.Controls.Add(Me.chk_ImportOntslag)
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
        Me.Name = "frm_05ImportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importeren administraties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents chk_ImportOntslag As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportJaarloon As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportCumulatieven As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportVakantieGeld As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportSnipperDagen As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Toggle As System.Windows.Forms.Button
    Friend WithEvents chk_ImportVpDoen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportVolDoen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportFixKop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportLayout As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ImportWachtwoord As System.Windows.Forms.CheckBox
End Class
