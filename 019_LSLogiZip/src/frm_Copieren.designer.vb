<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Copieren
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Copieren))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_ZipSelectie = New System.Windows.Forms.Button()
        Me.cmd_TerugCopieren = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.fbd_DirBestemming = New System.Windows.Forms.FolderBrowserDialog()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.cmd_SelectieSwitch = New System.Windows.Forms.Button()
        Me.BtnRemovePDF = New System.Windows.Forms.Button()
        Me.GrpKeuze = New System.Windows.Forms.GroupBox()
        Me.rdb_Kopieer = New System.Windows.Forms.RadioButton()
        Me.rdb_Zip = New System.Windows.Forms.RadioButton()
        Me.chk_Ww = New System.Windows.Forms.CheckBox()
        Me.pb = New System.Windows.Forms.ProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnZipHelpdesk = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Werkgevers.SuspendLayout()
        Me.GrpKeuze.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 85)
        Me.Panel1.TabIndex = 32
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(236, 65)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "U kunt een of meer administraties zippen of kopieren. Selecteer administraties do" & _
    "or ze aan te klikken (Ctrl-Klik en Shift-Klik voor meervoudige selectie). "
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(299, 10)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(22, 108)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 249)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_ZipSelectie
        '
        Me.cmd_ZipSelectie.Enabled = False
        Me.cmd_ZipSelectie.Location = New System.Drawing.Point(293, 139)
        Me.cmd_ZipSelectie.Name = "cmd_ZipSelectie"
        Me.cmd_ZipSelectie.Size = New System.Drawing.Size(100, 25)
        Me.cmd_ZipSelectie.TabIndex = 1
        Me.cmd_ZipSelectie.Text = "Zip of Kopieer"
        Me.ToolTip1.SetToolTip(Me.cmd_ZipSelectie, "Zip of kopieer 1 of meer administraties (al dan niet met wachtwoord op zip)")
        Me.cmd_ZipSelectie.UseVisualStyleBackColor = True
        '
        'cmd_TerugCopieren
        '
        Me.cmd_TerugCopieren.Location = New System.Drawing.Point(293, 281)
        Me.cmd_TerugCopieren.Name = "cmd_TerugCopieren"
        Me.cmd_TerugCopieren.Size = New System.Drawing.Size(100, 35)
        Me.cmd_TerugCopieren.TabIndex = 4
        Me.cmd_TerugCopieren.Text = "&Administratie(s) terugzetten"
        Me.ToolTip1.SetToolTip(Me.cmd_TerugCopieren, "Ga naar terugkopieren of zippen van administraties naar uw LogiSal")
        Me.cmd_TerugCopieren.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(293, 228)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(100, 25)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(22, 373)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 59
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(28, 38)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 8
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(28, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 7
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'cmd_SelectieSwitch
        '
        Me.cmd_SelectieSwitch.Location = New System.Drawing.Point(293, 322)
        Me.cmd_SelectieSwitch.Name = "cmd_SelectieSwitch"
        Me.cmd_SelectieSwitch.Size = New System.Drawing.Size(100, 35)
        Me.cmd_SelectieSwitch.TabIndex = 5
        Me.cmd_SelectieSwitch.Text = "&Selectie omdraaien"
        Me.ToolTip1.SetToolTip(Me.cmd_SelectieSwitch, "Geselecteerd wordt niet-geselecteerd en niet-geselecteerd wordt geselecteerd")
        Me.cmd_SelectieSwitch.UseVisualStyleBackColor = True
        '
        'BtnRemovePDF
        '
        Me.BtnRemovePDF.Location = New System.Drawing.Point(293, 108)
        Me.BtnRemovePDF.Name = "BtnRemovePDF"
        Me.BtnRemovePDF.Size = New System.Drawing.Size(100, 25)
        Me.BtnRemovePDF.TabIndex = 6
        Me.BtnRemovePDF.Text = "&Opschonen"
        Me.ToolTip1.SetToolTip(Me.BtnRemovePDF, "Verwijder PDF bestanden in administratiemap waardoor ZIP kleiner wordt")
        Me.BtnRemovePDF.UseVisualStyleBackColor = True
        '
        'GrpKeuze
        '
        Me.GrpKeuze.Controls.Add(Me.rdb_Kopieer)
        Me.GrpKeuze.Controls.Add(Me.rdb_Zip)
        Me.GrpKeuze.Location = New System.Drawing.Point(213, 373)
        Me.GrpKeuze.Name = "GrpKeuze"
        Me.GrpKeuze.Size = New System.Drawing.Size(180, 68)
        Me.GrpKeuze.TabIndex = 64
        Me.GrpKeuze.TabStop = False
        Me.GrpKeuze.Text = "Actie"
        '
        'rdb_Kopieer
        '
        Me.rdb_Kopieer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Kopieer.Location = New System.Drawing.Point(20, 40)
        Me.rdb_Kopieer.Name = "rdb_Kopieer"
        Me.rdb_Kopieer.Size = New System.Drawing.Size(141, 17)
        Me.rdb_Kopieer.TabIndex = 10
        Me.rdb_Kopieer.Text = "Kopieren"
        Me.rdb_Kopieer.UseVisualStyleBackColor = True
        '
        'rdb_Zip
        '
        Me.rdb_Zip.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Zip.Checked = True
        Me.rdb_Zip.Location = New System.Drawing.Point(20, 19)
        Me.rdb_Zip.Name = "rdb_Zip"
        Me.rdb_Zip.Size = New System.Drawing.Size(141, 17)
        Me.rdb_Zip.TabIndex = 9
        Me.rdb_Zip.TabStop = True
        Me.rdb_Zip.Text = "Zippen (aanbevolen)"
        Me.rdb_Zip.UseVisualStyleBackColor = True
        '
        'chk_Ww
        '
        Me.chk_Ww.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Ww.Location = New System.Drawing.Point(293, 170)
        Me.chk_Ww.Name = "chk_Ww"
        Me.chk_Ww.Size = New System.Drawing.Size(100, 21)
        Me.chk_Ww.TabIndex = 2
        Me.chk_Ww.Text = "Wachtwoord"
        Me.chk_Ww.UseVisualStyleBackColor = True
        Me.chk_Ww.Visible = False
        '
        'pb
        '
        Me.pb.Location = New System.Drawing.Point(0, 469)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(414, 22)
        Me.pb.TabIndex = 66
        Me.pb.Visible = False
        '
        'btnZipHelpdesk
        '
        Me.btnZipHelpdesk.Location = New System.Drawing.Point(293, 197)
        Me.btnZipHelpdesk.Name = "btnZipHelpdesk"
        Me.btnZipHelpdesk.Size = New System.Drawing.Size(100, 25)
        Me.btnZipHelpdesk.TabIndex = 67
        Me.btnZipHelpdesk.Text = "Zip &Helpdesk"
        Me.ToolTip1.SetToolTip(Me.btnZipHelpdesk, "Een zip voor de helpdesk beveiligd met een wachtwoord dat alleen Renvofen kent.")
        Me.btnZipHelpdesk.UseVisualStyleBackColor = True
        '
        'frm_Copieren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 490)
        Me.Controls.Add(Me.btnZipHelpdesk)
        Me.Controls.Add(Me.pb)
        Me.Controls.Add(Me.chk_Ww)
        Me.Controls.Add(Me.GrpKeuze)
        Me.Controls.Add(Me.BtnRemovePDF)
        Me.Controls.Add(Me.cmd_SelectieSwitch)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_TerugCopieren)
        Me.Controls.Add(Me.cmd_ZipSelectie)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Copieren"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zippen en kopiëren"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.GrpKeuze.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_ZipSelectie As System.Windows.Forms.Button
    Friend WithEvents cmd_TerugCopieren As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents fbd_DirBestemming As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_SelectieSwitch As System.Windows.Forms.Button
    Friend WithEvents BtnRemovePDF As System.Windows.Forms.Button
    Friend WithEvents GrpKeuze As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_Kopieer As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Zip As System.Windows.Forms.RadioButton
    Friend WithEvents chk_Ww As System.Windows.Forms.CheckBox
    Friend WithEvents pb As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnZipHelpdesk As System.Windows.Forms.Button
End Class
