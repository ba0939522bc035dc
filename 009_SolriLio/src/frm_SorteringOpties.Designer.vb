<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SorteringOpties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SorteringOpties))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdb_DatumEindContract = New System.Windows.Forms.RadioButton()
        Me.rdb_DatumOntslag = New System.Windows.Forms.RadioButton()
        Me.rdb_Bsn = New System.Windows.Forms.RadioButton()
        Me.rdb_AfdelingDatumInDienst = New System.Windows.Forms.RadioButton()
        Me.rdb_AfdelingGeboorteJaar = New System.Windows.Forms.RadioButton()
        Me.rdb_AfdelingNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_AfdelingNummer = New System.Windows.Forms.RadioButton()
        Me.rdb_InDienstJaar = New System.Windows.Forms.RadioButton()
        Me.rdb_InDienstMaand = New System.Windows.Forms.RadioButton()
        Me.rdb_GeboorteJaar = New System.Windows.Forms.RadioButton()
        Me.rdb_GeboorteMaand = New System.Windows.Forms.RadioButton()
        Me.rdb_Naam = New System.Windows.Forms.RadioButton()
        Me.rdb_Nummer = New System.Windows.Forms.RadioButton()
        Me.chk_OntslagenWerknemers = New System.Windows.Forms.CheckBox()
        Me.chk_Historisch = New System.Windows.Forms.CheckBox()
        Me.cmd_Export = New System.Windows.Forms.Button()
        Me.lblEmpNr = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(547, 99)
        Me.Panel1.TabIndex = 40
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(426, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Print
        '
        Me.cmd_Print.Location = New System.Drawing.Point(429, 127)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Print.TabIndex = 41
        Me.cmd_Print.Text = "&Print"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(429, 188)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Terug.TabIndex = 42
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(429, 219)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 43
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdb_DatumEindContract)
        Me.GroupBox1.Controls.Add(Me.rdb_DatumOntslag)
        Me.GroupBox1.Controls.Add(Me.rdb_Bsn)
        Me.GroupBox1.Controls.Add(Me.rdb_AfdelingDatumInDienst)
        Me.GroupBox1.Controls.Add(Me.rdb_AfdelingGeboorteJaar)
        Me.GroupBox1.Controls.Add(Me.rdb_AfdelingNaam)
        Me.GroupBox1.Controls.Add(Me.rdb_AfdelingNummer)
        Me.GroupBox1.Controls.Add(Me.rdb_InDienstJaar)
        Me.GroupBox1.Controls.Add(Me.rdb_InDienstMaand)
        Me.GroupBox1.Controls.Add(Me.rdb_GeboorteJaar)
        Me.GroupBox1.Controls.Add(Me.rdb_GeboorteMaand)
        Me.GroupBox1.Controls.Add(Me.rdb_Naam)
        Me.GroupBox1.Controls.Add(Me.rdb_Nummer)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 332)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gegevens sorteren op:"
        '
        'rdb_DatumEindContract
        '
        Me.rdb_DatumEindContract.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_DatumEindContract.Location = New System.Drawing.Point(31, 291)
        Me.rdb_DatumEindContract.Name = "rdb_DatumEindContract"
        Me.rdb_DatumEindContract.Size = New System.Drawing.Size(267, 17)
        Me.rdb_DatumEindContract.TabIndex = 19
        Me.rdb_DatumEindContract.Text = "Datum einde contract"
        Me.rdb_DatumEindContract.UseVisualStyleBackColor = True
        '
        'rdb_DatumOntslag
        '
        Me.rdb_DatumOntslag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_DatumOntslag.Location = New System.Drawing.Point(31, 269)
        Me.rdb_DatumOntslag.Name = "rdb_DatumOntslag"
        Me.rdb_DatumOntslag.Size = New System.Drawing.Size(267, 17)
        Me.rdb_DatumOntslag.TabIndex = 18
        Me.rdb_DatumOntslag.Text = "Datum uit dienst"
        Me.rdb_DatumOntslag.UseVisualStyleBackColor = True
        '
        'rdb_Bsn
        '
        Me.rdb_Bsn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Bsn.Location = New System.Drawing.Point(31, 247)
        Me.rdb_Bsn.Name = "rdb_Bsn"
        Me.rdb_Bsn.Size = New System.Drawing.Size(267, 17)
        Me.rdb_Bsn.TabIndex = 17
        Me.rdb_Bsn.Text = "Bsn"
        Me.rdb_Bsn.UseVisualStyleBackColor = True
        '
        'rdb_AfdelingDatumInDienst
        '
        Me.rdb_AfdelingDatumInDienst.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfdelingDatumInDienst.Location = New System.Drawing.Point(31, 225)
        Me.rdb_AfdelingDatumInDienst.Name = "rdb_AfdelingDatumInDienst"
        Me.rdb_AfdelingDatumInDienst.Size = New System.Drawing.Size(267, 17)
        Me.rdb_AfdelingDatumInDienst.TabIndex = 16
        Me.rdb_AfdelingDatumInDienst.Text = "Eerst afdeling dan datum in dienst"
        Me.rdb_AfdelingDatumInDienst.UseVisualStyleBackColor = True
        '
        'rdb_AfdelingGeboorteJaar
        '
        Me.rdb_AfdelingGeboorteJaar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfdelingGeboorteJaar.Location = New System.Drawing.Point(31, 203)
        Me.rdb_AfdelingGeboorteJaar.Name = "rdb_AfdelingGeboorteJaar"
        Me.rdb_AfdelingGeboorteJaar.Size = New System.Drawing.Size(267, 17)
        Me.rdb_AfdelingGeboorteJaar.TabIndex = 15
        Me.rdb_AfdelingGeboorteJaar.Text = "Eerst afdeling dan geboortejaar"
        Me.rdb_AfdelingGeboorteJaar.UseVisualStyleBackColor = True
        '
        'rdb_AfdelingNaam
        '
        Me.rdb_AfdelingNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfdelingNaam.Location = New System.Drawing.Point(31, 181)
        Me.rdb_AfdelingNaam.Name = "rdb_AfdelingNaam"
        Me.rdb_AfdelingNaam.Size = New System.Drawing.Size(267, 17)
        Me.rdb_AfdelingNaam.TabIndex = 14
        Me.rdb_AfdelingNaam.Text = "Eerst afdeling dan naam"
        Me.rdb_AfdelingNaam.UseVisualStyleBackColor = True
        '
        'rdb_AfdelingNummer
        '
        Me.rdb_AfdelingNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AfdelingNummer.Location = New System.Drawing.Point(31, 159)
        Me.rdb_AfdelingNummer.Name = "rdb_AfdelingNummer"
        Me.rdb_AfdelingNummer.Size = New System.Drawing.Size(267, 17)
        Me.rdb_AfdelingNummer.TabIndex = 10
        Me.rdb_AfdelingNummer.Text = "Eerst afdeling dan nummer"
        Me.rdb_AfdelingNummer.UseVisualStyleBackColor = True
        '
        'rdb_InDienstJaar
        '
        Me.rdb_InDienstJaar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_InDienstJaar.Location = New System.Drawing.Point(31, 137)
        Me.rdb_InDienstJaar.Name = "rdb_InDienstJaar"
        Me.rdb_InDienstJaar.Size = New System.Drawing.Size(267, 17)
        Me.rdb_InDienstJaar.TabIndex = 9
        Me.rdb_InDienstJaar.Text = "Datum in dienst jaar"
        Me.rdb_InDienstJaar.UseVisualStyleBackColor = True
        '
        'rdb_InDienstMaand
        '
        Me.rdb_InDienstMaand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_InDienstMaand.Location = New System.Drawing.Point(31, 115)
        Me.rdb_InDienstMaand.Name = "rdb_InDienstMaand"
        Me.rdb_InDienstMaand.Size = New System.Drawing.Size(267, 17)
        Me.rdb_InDienstMaand.TabIndex = 8
        Me.rdb_InDienstMaand.Text = "Datum in dienst maand"
        Me.rdb_InDienstMaand.UseVisualStyleBackColor = True
        '
        'rdb_GeboorteJaar
        '
        Me.rdb_GeboorteJaar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_GeboorteJaar.Location = New System.Drawing.Point(31, 93)
        Me.rdb_GeboorteJaar.Name = "rdb_GeboorteJaar"
        Me.rdb_GeboorteJaar.Size = New System.Drawing.Size(267, 17)
        Me.rdb_GeboorteJaar.TabIndex = 6
        Me.rdb_GeboorteJaar.Text = "Geboortejaar"
        Me.rdb_GeboorteJaar.UseVisualStyleBackColor = True
        '
        'rdb_GeboorteMaand
        '
        Me.rdb_GeboorteMaand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_GeboorteMaand.Location = New System.Drawing.Point(31, 71)
        Me.rdb_GeboorteMaand.Name = "rdb_GeboorteMaand"
        Me.rdb_GeboorteMaand.Size = New System.Drawing.Size(267, 17)
        Me.rdb_GeboorteMaand.TabIndex = 4
        Me.rdb_GeboorteMaand.Text = "Geboortemaand"
        Me.rdb_GeboorteMaand.UseVisualStyleBackColor = True
        '
        'rdb_Naam
        '
        Me.rdb_Naam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Naam.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Naam.Location = New System.Drawing.Point(31, 49)
        Me.rdb_Naam.Name = "rdb_Naam"
        Me.rdb_Naam.Size = New System.Drawing.Size(267, 17)
        Me.rdb_Naam.TabIndex = 2
        Me.rdb_Naam.Text = "Naam"
        Me.rdb_Naam.UseVisualStyleBackColor = True
        '
        'rdb_Nummer
        '
        Me.rdb_Nummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Nummer.Checked = True
        Me.rdb_Nummer.Location = New System.Drawing.Point(31, 27)
        Me.rdb_Nummer.Name = "rdb_Nummer"
        Me.rdb_Nummer.Size = New System.Drawing.Size(267, 17)
        Me.rdb_Nummer.TabIndex = 0
        Me.rdb_Nummer.TabStop = True
        Me.rdb_Nummer.Text = "Nummer"
        Me.rdb_Nummer.UseVisualStyleBackColor = True
        '
        'chk_OntslagenWerknemers
        '
        Me.chk_OntslagenWerknemers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_OntslagenWerknemers.Checked = True
        Me.chk_OntslagenWerknemers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_OntslagenWerknemers.Location = New System.Drawing.Point(47, 471)
        Me.chk_OntslagenWerknemers.Name = "chk_OntslagenWerknemers"
        Me.chk_OntslagenWerknemers.Size = New System.Drawing.Size(267, 22)
        Me.chk_OntslagenWerknemers.TabIndex = 45
        Me.chk_OntslagenWerknemers.Text = "Ontslagen werknemers meenemen"
        Me.chk_OntslagenWerknemers.UseVisualStyleBackColor = True
        '
        'chk_Historisch
        '
        Me.chk_Historisch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Historisch.Location = New System.Drawing.Point(47, 493)
        Me.chk_Historisch.Name = "chk_Historisch"
        Me.chk_Historisch.Size = New System.Drawing.Size(267, 22)
        Me.chk_Historisch.TabIndex = 47
        Me.chk_Historisch.Text = "Historisch datum in dienst meenemen"
        Me.chk_Historisch.UseVisualStyleBackColor = True
        '
        'cmd_Export
        '
        Me.cmd_Export.Location = New System.Drawing.Point(429, 158)
        Me.cmd_Export.Name = "cmd_Export"
        Me.cmd_Export.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Export.TabIndex = 49
        Me.cmd_Export.Text = "E&xport"
        Me.cmd_Export.UseVisualStyleBackColor = True
        '
        'lblEmpNr
        '
        Me.lblEmpNr.AutoSize = True
        Me.lblEmpNr.Location = New System.Drawing.Point(440, 441)
        Me.lblEmpNr.Name = "lblEmpNr"
        Me.lblEmpNr.Size = New System.Drawing.Size(0, 13)
        Me.lblEmpNr.TabIndex = 50
        '
        'frm_SorteringOpties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 527)
        Me.Controls.Add(Me.lblEmpNr)
        Me.Controls.Add(Me.cmd_Export)
        Me.Controls.Add(Me.chk_Historisch)
        Me.Controls.Add(Me.chk_OntslagenWerknemers)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_SorteringOpties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Werknemergegevens"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_Nummer As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Naam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_GeboorteMaand As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_GeboorteJaar As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_InDienstJaar As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_InDienstMaand As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfdelingNummer As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_DatumEindContract As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_DatumOntslag As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Bsn As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfdelingDatumInDienst As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfdelingGeboorteJaar As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AfdelingNaam As System.Windows.Forms.RadioButton
    Friend WithEvents chk_OntslagenWerknemers As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Historisch As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Export As System.Windows.Forms.Button
    Friend WithEvents lblEmpNr As System.Windows.Forms.Label
End Class
