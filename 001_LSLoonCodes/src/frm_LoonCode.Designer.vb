<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_LoonCode
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LoonCode))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_LoonCodes = New System.Windows.Forms.Label()
        Me.lst_LoonCodes = New System.Windows.Forms.ListBox()
        Me.lbl_Naam = New System.Windows.Forms.Label()
        Me.txt_Naam = New System.Windows.Forms.TextBox()
        Me.lbl_Soort = New System.Windows.Forms.Label()
        Me.lst_Soort = New System.Windows.Forms.ListBox()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Printen = New System.Windows.Forms.Button()
        Me.cmd_Geavanceerd = New System.Windows.Forms.Button()
        Me.cmd_Verwijderen = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Debet = New System.Windows.Forms.ListBox()
        Me.lbl_Credit = New System.Windows.Forms.Label()
        Me.lst_Credit = New System.Windows.Forms.ListBox()
        Me.lbl_OverUren = New System.Windows.Forms.Label()
        Me.lgs_OverUren = New LogiSal.LogiSalNumberBox()
        Me.lbl_LoonCodeBedrag = New System.Windows.Forms.Label()
        Me.lgs_LoonCodeBedrag = New LogiSal.LogiSalNumberBox()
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
        Me.Panel1.Size = New System.Drawing.Size(789, 99)
        Me.Panel1.TabIndex = 36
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
        Me.pcb_Logo.Image = Global.LS_LoonCodes.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(660, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_LoonCodes
        '
        Me.lbl_LoonCodes.AutoSize = True
        Me.lbl_LoonCodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LoonCodes.Location = New System.Drawing.Point(13, 128)
        Me.lbl_LoonCodes.Name = "lbl_LoonCodes"
        Me.lbl_LoonCodes.Size = New System.Drawing.Size(56, 13)
        Me.lbl_LoonCodes.TabIndex = 37
        Me.lbl_LoonCodes.Text = "looncodes"
        '
        'lst_LoonCodes
        '
        Me.lst_LoonCodes.FormattingEnabled = True
        Me.lst_LoonCodes.Location = New System.Drawing.Point(16, 145)
        Me.lst_LoonCodes.Name = "lst_LoonCodes"
        Me.lst_LoonCodes.Size = New System.Drawing.Size(180, 355)
        Me.lst_LoonCodes.TabIndex = 0
        '
        'lbl_Naam
        '
        Me.lbl_Naam.AutoSize = True
        Me.lbl_Naam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Naam.Location = New System.Drawing.Point(229, 128)
        Me.lbl_Naam.Name = "lbl_Naam"
        Me.lbl_Naam.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Naam.TabIndex = 39
        Me.lbl_Naam.Text = "Naam"
        '
        'txt_Naam
        '
        Me.txt_Naam.Location = New System.Drawing.Point(232, 145)
        Me.txt_Naam.Name = "txt_Naam"
        Me.txt_Naam.Size = New System.Drawing.Size(180, 20)
        Me.txt_Naam.TabIndex = 1
        '
        'lbl_Soort
        '
        Me.lbl_Soort.AutoSize = True
        Me.lbl_Soort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Soort.Location = New System.Drawing.Point(229, 172)
        Me.lbl_Soort.Name = "lbl_Soort"
        Me.lbl_Soort.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Soort.TabIndex = 41
        Me.lbl_Soort.Text = "Soort"
        '
        'lst_Soort
        '
        Me.lst_Soort.FormattingEnabled = True
        Me.lst_Soort.Location = New System.Drawing.Point(232, 189)
        Me.lst_Soort.Name = "lst_Soort"
        Me.lst_Soort.Size = New System.Drawing.Size(180, 251)
        Me.lst_Soort.TabIndex = 2
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(661, 215)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 10
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(661, 244)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 11
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Printen
        '
        Me.cmd_Printen.Location = New System.Drawing.Point(661, 128)
        Me.cmd_Printen.Name = "cmd_Printen"
        Me.cmd_Printen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Printen.TabIndex = 7
        Me.cmd_Printen.Text = "&Printen"
        Me.cmd_Printen.UseVisualStyleBackColor = True
        '
        'cmd_Geavanceerd
        '
        Me.cmd_Geavanceerd.Location = New System.Drawing.Point(661, 157)
        Me.cmd_Geavanceerd.Name = "cmd_Geavanceerd"
        Me.cmd_Geavanceerd.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Geavanceerd.TabIndex = 8
        Me.cmd_Geavanceerd.Text = "&Geavanceerd"
        Me.cmd_Geavanceerd.UseVisualStyleBackColor = True
        '
        'cmd_Verwijderen
        '
        Me.cmd_Verwijderen.Location = New System.Drawing.Point(661, 186)
        Me.cmd_Verwijderen.Name = "cmd_Verwijderen"
        Me.cmd_Verwijderen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Verwijderen.TabIndex = 9
        Me.cmd_Verwijderen.Text = "&Verwijderen"
        Me.cmd_Verwijderen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(448, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Journaal debet"
        '
        'lst_Debet
        '
        Me.lst_Debet.FormattingEnabled = True
        Me.lst_Debet.Location = New System.Drawing.Point(451, 145)
        Me.lst_Debet.Name = "lst_Debet"
        Me.lst_Debet.Size = New System.Drawing.Size(180, 160)
        Me.lst_Debet.TabIndex = 5
        '
        'lbl_Credit
        '
        Me.lbl_Credit.AutoSize = True
        Me.lbl_Credit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Credit.Location = New System.Drawing.Point(448, 319)
        Me.lbl_Credit.Name = "lbl_Credit"
        Me.lbl_Credit.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Credit.TabIndex = 50
        Me.lbl_Credit.Text = "Journaal credit"
        '
        'lst_Credit
        '
        Me.lst_Credit.FormattingEnabled = True
        Me.lst_Credit.Location = New System.Drawing.Point(451, 340)
        Me.lst_Credit.Name = "lst_Credit"
        Me.lst_Credit.Size = New System.Drawing.Size(180, 160)
        Me.lst_Credit.TabIndex = 6
        '
        'lbl_OverUren
        '
        Me.lbl_OverUren.AutoSize = True
        Me.lbl_OverUren.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OverUren.Location = New System.Drawing.Point(229, 456)
        Me.lbl_OverUren.Name = "lbl_OverUren"
        Me.lbl_OverUren.Size = New System.Drawing.Size(78, 13)
        Me.lbl_OverUren.TabIndex = 52
        Me.lbl_OverUren.Text = "Overurenfactor"
        '
        'lgs_OverUren
        '
        Me.lgs_OverUren.AantalDecimalen = 6
        Me.lgs_OverUren.AllowMinSign = False
        Me.lgs_OverUren.AutoFill = False
        Me.lgs_OverUren.Currency = False
        Me.lgs_OverUren.Enabled = False
        Me.lgs_OverUren.Location = New System.Drawing.Point(334, 454)
        Me.lgs_OverUren.MaxLength = 10
        Me.lgs_OverUren.Name = "lgs_OverUren"
        Me.lgs_OverUren.Percentage = False
        Me.lgs_OverUren.SelectAllOnFocus = True
        Me.lgs_OverUren.Size = New System.Drawing.Size(77, 20)
        Me.lgs_OverUren.TabIndex = 3
        Me.lgs_OverUren.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_OverUren.VerplichtNegatief = False
        '
        'lbl_LoonCodeBedrag
        '
        Me.lbl_LoonCodeBedrag.AutoSize = True
        Me.lbl_LoonCodeBedrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LoonCodeBedrag.Location = New System.Drawing.Point(229, 483)
        Me.lbl_LoonCodeBedrag.Name = "lbl_LoonCodeBedrag"
        Me.lbl_LoonCodeBedrag.Size = New System.Drawing.Size(78, 13)
        Me.lbl_LoonCodeBedrag.TabIndex = 53
        Me.lbl_LoonCodeBedrag.Text = "Default Bedrag"
        '
        'lgs_LoonCodeBedrag
        '
        Me.lgs_LoonCodeBedrag.AantalDecimalen = 2
        Me.lgs_LoonCodeBedrag.AllowMinSign = True
        Me.lgs_LoonCodeBedrag.AutoFill = False
        Me.lgs_LoonCodeBedrag.Currency = False
        Me.lgs_LoonCodeBedrag.Location = New System.Drawing.Point(334, 480)
        Me.lgs_LoonCodeBedrag.MaxLength = 10
        Me.lgs_LoonCodeBedrag.Name = "lgs_LoonCodeBedrag"
        Me.lgs_LoonCodeBedrag.Percentage = False
        Me.lgs_LoonCodeBedrag.SelectAllOnFocus = True
        Me.lgs_LoonCodeBedrag.Size = New System.Drawing.Size(78, 20)
        Me.lgs_LoonCodeBedrag.TabIndex = 4
        Me.lgs_LoonCodeBedrag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LoonCodeBedrag.VerplichtNegatief = False
        '
        'frm_LoonCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 524)
        Me.Controls.Add(Me.lgs_LoonCodeBedrag)
        Me.Controls.Add(Me.lbl_LoonCodeBedrag)
        Me.Controls.Add(Me.lgs_OverUren)
        Me.Controls.Add(Me.lbl_OverUren)
        Me.Controls.Add(Me.lst_Credit)
        Me.Controls.Add(Me.lbl_Credit)
        Me.Controls.Add(Me.lst_Debet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmd_Verwijderen)
        Me.Controls.Add(Me.cmd_Geavanceerd)
        Me.Controls.Add(Me.cmd_Printen)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.lst_Soort)
        Me.Controls.Add(Me.lbl_Soort)
        Me.Controls.Add(Me.txt_Naam)
        Me.Controls.Add(Me.lbl_Naam)
        Me.Controls.Add(Me.lst_LoonCodes)
        Me.Controls.Add(Me.lbl_LoonCodes)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_LoonCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LoonCode"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents lbl_LoonCodes As Label
    Friend WithEvents lst_LoonCodes As ListBox
    Friend WithEvents lbl_Naam As Label
    Friend WithEvents txt_Naam As TextBox
    Friend WithEvents lbl_Soort As Label
    Friend WithEvents lst_Soort As ListBox
    Friend WithEvents cmd_Terug As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Printen As Button
    Friend WithEvents cmd_Geavanceerd As Button
    Friend WithEvents cmd_Verwijderen As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lst_Debet As ListBox
    Friend WithEvents lbl_Credit As Label
    Friend WithEvents lst_Credit As ListBox
    Friend WithEvents lbl_OverUren As Label
    Friend WithEvents lgs_OverUren As LogiSal.LogiSalNumberBox
    Friend WithEvents lbl_LoonCodeBedrag As Label
    Friend WithEvents lgs_LoonCodeBedrag As LogiSal.LogiSalNumberBox
End Class
