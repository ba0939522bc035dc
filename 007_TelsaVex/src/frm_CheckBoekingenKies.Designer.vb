<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CheckBoekingenKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CheckBoekingenKies))
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Selecties = New System.Windows.Forms.GroupBox()
        Me.lgs_GroepsCode = New LogiSal.LogiSalNumberBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_PeriodeEinde = New System.Windows.Forms.Label()
        Me.lbl_PeriodeBegin = New System.Windows.Forms.Label()
        Me.lgs_PeriodeEinde = New LogiSal.LogiSalNumberBox()
        Me.lgs_PeriodeBegin = New LogiSal.LogiSalNumberBox()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cms_SelectieOngedaan = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerwijderSelectieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Selecties.SuspendLayout()
        Me.cms_SelectieOngedaan.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(137, 13)
        Me.lbl_KiesWerkgever.TabIndex = 1
        Me.lbl_KiesWerkgever.Text = "Kies werkgever(s) uit de lijst"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 66)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 160)
        Me.lst_WerkGevers.TabIndex = 2
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 232)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 21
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
        'grp_Selecties
        '
        Me.grp_Selecties.Controls.Add(Me.lgs_GroepsCode)
        Me.grp_Selecties.Controls.Add(Me.Label2)
        Me.grp_Selecties.Controls.Add(Me.lbl_PeriodeEinde)
        Me.grp_Selecties.Controls.Add(Me.lbl_PeriodeBegin)
        Me.grp_Selecties.Controls.Add(Me.lgs_PeriodeEinde)
        Me.grp_Selecties.Controls.Add(Me.lgs_PeriodeBegin)
        Me.grp_Selecties.Location = New System.Drawing.Point(244, 33)
        Me.grp_Selecties.Name = "grp_Selecties"
        Me.grp_Selecties.Size = New System.Drawing.Size(180, 122)
        Me.grp_Selecties.TabIndex = 22
        Me.grp_Selecties.TabStop = False
        Me.grp_Selecties.Text = "Selectie keuze"
        '
        'lgs_GroepsCode
        '
        Me.lgs_GroepsCode.AantalDecimalen = 0
        Me.lgs_GroepsCode.AllowMinSign = False
        Me.lgs_GroepsCode.AutoFill = True
        Me.lgs_GroepsCode.Currency = False
        Me.lgs_GroepsCode.Location = New System.Drawing.Point(125, 77)
        Me.lgs_GroepsCode.MaxLength = 2
        Me.lgs_GroepsCode.Name = "lgs_GroepsCode"
        Me.lgs_GroepsCode.Percentage = False
        Me.lgs_GroepsCode.SelectAllOnFocus = True
        Me.lgs_GroepsCode.Size = New System.Drawing.Size(31, 20)
        Me.lgs_GroepsCode.TabIndex = 3
        Me.lgs_GroepsCode.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Groepscode"
        '
        'lbl_PeriodeEinde
        '
        Me.lbl_PeriodeEinde.AutoSize = True
        Me.lbl_PeriodeEinde.Location = New System.Drawing.Point(19, 54)
        Me.lbl_PeriodeEinde.Name = "lbl_PeriodeEinde"
        Me.lbl_PeriodeEinde.Size = New System.Drawing.Size(72, 13)
        Me.lbl_PeriodeEinde.TabIndex = 3
        Me.lbl_PeriodeEinde.Text = "Periode einde"
        '
        'lbl_PeriodeBegin
        '
        Me.lbl_PeriodeBegin.AutoSize = True
        Me.lbl_PeriodeBegin.Location = New System.Drawing.Point(19, 28)
        Me.lbl_PeriodeBegin.Name = "lbl_PeriodeBegin"
        Me.lbl_PeriodeBegin.Size = New System.Drawing.Size(72, 13)
        Me.lbl_PeriodeBegin.TabIndex = 2
        Me.lbl_PeriodeBegin.Text = "Periode begin"
        '
        'lgs_PeriodeEinde
        '
        Me.lgs_PeriodeEinde.AantalDecimalen = 0
        Me.lgs_PeriodeEinde.AllowMinSign = False
        Me.lgs_PeriodeEinde.AutoFill = False
        Me.lgs_PeriodeEinde.Currency = False
        Me.lgs_PeriodeEinde.Location = New System.Drawing.Point(125, 51)
        Me.lgs_PeriodeEinde.MaxLength = 2
        Me.lgs_PeriodeEinde.Name = "lgs_PeriodeEinde"
        Me.lgs_PeriodeEinde.Percentage = False
        Me.lgs_PeriodeEinde.SelectAllOnFocus = True
        Me.lgs_PeriodeEinde.Size = New System.Drawing.Size(31, 20)
        Me.lgs_PeriodeEinde.TabIndex = 1
        Me.lgs_PeriodeEinde.VerplichtNegatief = False
        '
        'lgs_PeriodeBegin
        '
        Me.lgs_PeriodeBegin.AantalDecimalen = 0
        Me.lgs_PeriodeBegin.AllowMinSign = False
        Me.lgs_PeriodeBegin.AutoFill = False
        Me.lgs_PeriodeBegin.Currency = False
        Me.lgs_PeriodeBegin.Location = New System.Drawing.Point(125, 25)
        Me.lgs_PeriodeBegin.MaxLength = 2
        Me.lgs_PeriodeBegin.Name = "lgs_PeriodeBegin"
        Me.lgs_PeriodeBegin.Percentage = False
        Me.lgs_PeriodeBegin.SelectAllOnFocus = True
        Me.lgs_PeriodeBegin.Size = New System.Drawing.Size(31, 20)
        Me.lgs_PeriodeBegin.TabIndex = 0
        Me.lgs_PeriodeBegin.VerplichtNegatief = False
        '
        'cmd_Print
        '
        Me.cmd_Print.Location = New System.Drawing.Point(450, 39)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Print.TabIndex = 23
        Me.cmd_Print.Text = "&Print"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(450, 68)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 24
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cms_SelectieOngedaan
        '
        Me.cms_SelectieOngedaan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerwijderSelectieToolStripMenuItem})
        Me.cms_SelectieOngedaan.Name = "cms_SelectieOngedaan"
        Me.cms_SelectieOngedaan.Size = New System.Drawing.Size(159, 26)
        '
        'VerwijderSelectieToolStripMenuItem
        '
        Me.VerwijderSelectieToolStripMenuItem.Name = "VerwijderSelectieToolStripMenuItem"
        Me.VerwijderSelectieToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.VerwijderSelectieToolStripMenuItem.Text = "Verwijder selectie"
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 35)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 25
        '
        'frm_CheckBoekingenKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 321)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.grp_Selecties)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_CheckBoekingenKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Checklist boekingen"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Selecties.ResumeLayout(False)
        Me.grp_Selecties.PerformLayout()
        Me.cms_SelectieOngedaan.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Selecties As System.Windows.Forms.GroupBox
    Friend WithEvents lgs_PeriodeEinde As LogiSal.LogiSalNumberBox
    Friend WithEvents lgs_PeriodeBegin As LogiSal.LogiSalNumberBox
    Friend WithEvents lbl_PeriodeEinde As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeBegin As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lgs_GroepsCode As LogiSal.LogiSalNumberBox
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cms_SelectieOngedaan As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VerwijderSelectieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_ZoekWg As TextBox
End Class
