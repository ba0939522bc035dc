<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Export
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Export))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.grb_ExportKeuze = New System.Windows.Forms.GroupBox()
        Me.rdb_ExpExc2017 = New System.Windows.Forms.RadioButton()
        Me.rdb_ExportToVerloning = New System.Windows.Forms.RadioButton()
        Me.rdb_ExpExc2018 = New System.Windows.Forms.RadioButton()
        Me.rdb_ExportToWord = New System.Windows.Forms.RadioButton()
        Me.cmd_Export = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.grp_Veldsch = New System.Windows.Forms.GroupBox()
        Me.rdb_ScheidKomma = New System.Windows.Forms.RadioButton()
        Me.rdb_ScheidPuntkomma = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_ExportKeuze.SuspendLayout()
        Me.grp_Veldsch.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(587, 99)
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
        Me.pcb_Logo.Location = New System.Drawing.Point(477, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'grb_ExportKeuze
        '
        Me.grb_ExportKeuze.Controls.Add(Me.rdb_ExpExc2017)
        Me.grb_ExportKeuze.Controls.Add(Me.rdb_ExportToVerloning)
        Me.grb_ExportKeuze.Controls.Add(Me.rdb_ExpExc2018)
        Me.grb_ExportKeuze.Controls.Add(Me.rdb_ExportToWord)
        Me.grb_ExportKeuze.Location = New System.Drawing.Point(16, 129)
        Me.grb_ExportKeuze.Name = "grb_ExportKeuze"
        Me.grb_ExportKeuze.Size = New System.Drawing.Size(427, 145)
        Me.grb_ExportKeuze.TabIndex = 41
        Me.grb_ExportKeuze.TabStop = False
        Me.grb_ExportKeuze.Text = "Export keuze"
        '
        'rdb_ExpExc2017
        '
        Me.rdb_ExpExc2017.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ExpExc2017.Location = New System.Drawing.Point(20, 71)
        Me.rdb_ExpExc2017.Name = "rdb_ExpExc2017"
        Me.rdb_ExpExc2017.Size = New System.Drawing.Size(362, 20)
        Me.rdb_ExpExc2017.TabIndex = 3
        Me.rdb_ExpExc2017.TabStop = True
        Me.rdb_ExpExc2017.Text = "Exporteren alle gegevens naar Ascii formaat (bv Excel) 2017"
        Me.rdb_ExpExc2017.UseVisualStyleBackColor = True
        '
        'rdb_ExportToVerloning
        '
        Me.rdb_ExportToVerloning.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ExportToVerloning.Location = New System.Drawing.Point(20, 97)
        Me.rdb_ExportToVerloning.Name = "rdb_ExportToVerloning"
        Me.rdb_ExportToVerloning.Size = New System.Drawing.Size(362, 20)
        Me.rdb_ExportToVerloning.TabIndex = 2
        Me.rdb_ExportToVerloning.TabStop = True
        Me.rdb_ExportToVerloning.Text = "Exporteren gegevens voor verloning"
        Me.rdb_ExportToVerloning.UseVisualStyleBackColor = True
        '
        'rdb_ExpExc2018
        '
        Me.rdb_ExpExc2018.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ExpExc2018.Location = New System.Drawing.Point(20, 45)
        Me.rdb_ExpExc2018.Name = "rdb_ExpExc2018"
        Me.rdb_ExpExc2018.Size = New System.Drawing.Size(362, 20)
        Me.rdb_ExpExc2018.TabIndex = 1
        Me.rdb_ExpExc2018.TabStop = True
        Me.rdb_ExpExc2018.Text = "Exporteren alle gegevens naar Ascii formaat (bv Excel) 2018"
        Me.rdb_ExpExc2018.UseVisualStyleBackColor = True
        '
        'rdb_ExportToWord
        '
        Me.rdb_ExportToWord.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ExportToWord.Location = New System.Drawing.Point(20, 19)
        Me.rdb_ExportToWord.Name = "rdb_ExportToWord"
        Me.rdb_ExportToWord.Size = New System.Drawing.Size(362, 20)
        Me.rdb_ExportToWord.TabIndex = 0
        Me.rdb_ExportToWord.TabStop = True
        Me.rdb_ExportToWord.Text = "Exporteren NAW gegevens naar Word"
        Me.rdb_ExportToWord.UseVisualStyleBackColor = True
        '
        'cmd_Export
        '
        Me.cmd_Export.Location = New System.Drawing.Point(480, 129)
        Me.cmd_Export.Name = "cmd_Export"
        Me.cmd_Export.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Export.TabIndex = 42
        Me.cmd_Export.Text = "E&xport"
        Me.cmd_Export.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(480, 158)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 43
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(480, 189)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 44
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'PB
        '
        Me.PB.Location = New System.Drawing.Point(14, 389)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(554, 16)
        Me.PB.TabIndex = 45
        Me.PB.Visible = False
        '
        'grp_Veldsch
        '
        Me.grp_Veldsch.Controls.Add(Me.rdb_ScheidKomma)
        Me.grp_Veldsch.Controls.Add(Me.rdb_ScheidPuntkomma)
        Me.grp_Veldsch.Location = New System.Drawing.Point(15, 292)
        Me.grp_Veldsch.Name = "grp_Veldsch"
        Me.grp_Veldsch.Size = New System.Drawing.Size(290, 82)
        Me.grp_Veldsch.TabIndex = 46
        Me.grp_Veldsch.TabStop = False
        Me.grp_Veldsch.Text = "Veldscheidingteken"
        '
        'rdb_ScheidKomma
        '
        Me.rdb_ScheidKomma.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ScheidKomma.Location = New System.Drawing.Point(31, 48)
        Me.rdb_ScheidKomma.Name = "rdb_ScheidKomma"
        Me.rdb_ScheidKomma.Size = New System.Drawing.Size(212, 20)
        Me.rdb_ScheidKomma.TabIndex = 1
        Me.rdb_ScheidKomma.TabStop = True
        Me.rdb_ScheidKomma.Text = "Komma ,"
        Me.rdb_ScheidKomma.UseVisualStyleBackColor = True
        '
        'rdb_ScheidPuntkomma
        '
        Me.rdb_ScheidPuntkomma.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_ScheidPuntkomma.Location = New System.Drawing.Point(31, 22)
        Me.rdb_ScheidPuntkomma.Name = "rdb_ScheidPuntkomma"
        Me.rdb_ScheidPuntkomma.Size = New System.Drawing.Size(212, 20)
        Me.rdb_ScheidPuntkomma.TabIndex = 0
        Me.rdb_ScheidPuntkomma.TabStop = True
        Me.rdb_ScheidPuntkomma.Text = "Puntkomma ;"
        Me.rdb_ScheidPuntkomma.UseVisualStyleBackColor = True
        '
        'frm_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 417)
        Me.Controls.Add(Me.grp_Veldsch)
        Me.Controls.Add(Me.PB)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Export)
        Me.Controls.Add(Me.grb_ExportKeuze)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_ExportKeuze.ResumeLayout(False)
        Me.grp_Veldsch.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents grb_ExportKeuze As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_ExportToVerloning As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_ExpExc2018 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_ExportToWord As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_Export As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents rdb_ExpExc2017 As System.Windows.Forms.RadioButton
    Friend WithEvents PB As System.Windows.Forms.ProgressBar
    Friend WithEvents grp_Veldsch As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_ScheidKomma As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_ScheidPuntkomma As System.Windows.Forms.RadioButton
End Class
