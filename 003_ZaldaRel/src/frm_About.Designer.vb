<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_About))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_ApplicationTitle = New System.Windows.Forms.Label()
        Me.cmd_OK = New System.Windows.Forms.Button()
        Me.lbl_Omschrijving = New System.Windows.Forms.Label()
        Me.cmd_Verkenner = New System.Windows.Forms.Button()
        Me.lbl_Disclaimer = New System.Windows.Forms.Label()
        Me.lbl_Dll1 = New System.Windows.Forms.Label()
        Me.lbl_Dll2 = New System.Windows.Forms.Label()
        Me.lbl_Dll3 = New System.Windows.Forms.Label()
        Me.lbl_Url = New System.Windows.Forms.Label()
        Me.lbl_VersieHeader = New System.Windows.Forms.Label()
        Me.lbl_Versie = New System.Windows.Forms.Label()
        Me.lbl_LocatieHeader = New System.Windows.Forms.Label()
        Me.lbl_Locatie = New System.Windows.Forms.Label()
        Me.lbl_HulpProgramma = New System.Windows.Forms.Label()
        Me.lbl_Dll1Versie = New System.Windows.Forms.Label()
        Me.lbl_Dll2Versie = New System.Windows.Forms.Label()
        Me.lbl_Dll3Versie = New System.Windows.Forms.Label()
        Me.lbl_Systeem = New System.Windows.Forms.Label()
        Me.lbl_OsVersieHeader = New System.Windows.Forms.Label()
        Me.lbl_OsVersie = New System.Windows.Forms.Label()
        Me.lbl_FrameworkVersieHeader = New System.Windows.Forms.Label()
        Me.lbl_FrameworkVersie = New System.Windows.Forms.Label()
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
        Me.Panel1.Size = New System.Drawing.Size(676, 85)
        Me.Panel1.TabIndex = 28
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(490, 52)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.ZaldaRel.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(565, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_ApplicationTitle
        '
        Me.lbl_ApplicationTitle.AutoSize = True
        Me.lbl_ApplicationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ApplicationTitle.Location = New System.Drawing.Point(19, 126)
        Me.lbl_ApplicationTitle.Name = "lbl_ApplicationTitle"
        Me.lbl_ApplicationTitle.Size = New System.Drawing.Size(115, 13)
        Me.lbl_ApplicationTitle.TabIndex = 29
        Me.lbl_ApplicationTitle.Text = "lbl_ApplicationTitle"
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(565, 126)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(95, 25)
        Me.cmd_OK.TabIndex = 32
        Me.cmd_OK.Text = "&OK"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'lbl_Omschrijving
        '
        Me.lbl_Omschrijving.AutoSize = True
        Me.lbl_Omschrijving.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Omschrijving.Location = New System.Drawing.Point(16, 364)
        Me.lbl_Omschrijving.Name = "lbl_Omschrijving"
        Me.lbl_Omschrijving.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Omschrijving.TabIndex = 33
        Me.lbl_Omschrijving.Text = "Label2"
        '
        'cmd_Verkenner
        '
        Me.cmd_Verkenner.Location = New System.Drawing.Point(565, 157)
        Me.cmd_Verkenner.Name = "cmd_Verkenner"
        Me.cmd_Verkenner.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Verkenner.TabIndex = 34
        Me.cmd_Verkenner.Text = "&Verkenner"
        Me.cmd_Verkenner.UseVisualStyleBackColor = True
        '
        'lbl_Disclaimer
        '
        Me.lbl_Disclaimer.AutoSize = True
        Me.lbl_Disclaimer.Location = New System.Drawing.Point(143, 410)
        Me.lbl_Disclaimer.Name = "lbl_Disclaimer"
        Me.lbl_Disclaimer.Size = New System.Drawing.Size(363, 26)
        Me.lbl_Disclaimer.TabIndex = 35
        Me.lbl_Disclaimer.Text = "Waarschuwing: Het kopieren van LogiSal is verboden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LogiSal is een geregistreerd me" &
    "rk en mag niet door derden gebruikt worden."
        Me.lbl_Disclaimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Dll1
        '
        Me.lbl_Dll1.AutoSize = True
        Me.lbl_Dll1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll1.Location = New System.Drawing.Point(19, 215)
        Me.lbl_Dll1.Name = "lbl_Dll1"
        Me.lbl_Dll1.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll1.TabIndex = 36
        Me.lbl_Dll1.Text = "LogiSal Controls"
        '
        'lbl_Dll2
        '
        Me.lbl_Dll2.AutoSize = True
        Me.lbl_Dll2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll2.Location = New System.Drawing.Point(19, 233)
        Me.lbl_Dll2.Name = "lbl_Dll2"
        Me.lbl_Dll2.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll2.TabIndex = 37
        Me.lbl_Dll2.Text = ""
        '
        'lbl_Dll3
        '
        Me.lbl_Dll3.AutoSize = True
        Me.lbl_Dll3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll3.Location = New System.Drawing.Point(19, 246)
        Me.lbl_Dll3.Name = "lbl_Dll3"
        Me.lbl_Dll3.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll3.TabIndex = 38
        Me.lbl_Dll3.Text = ""
        '
        'lbl_Url
        '
        Me.lbl_Url.AutoSize = True
        Me.lbl_Url.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Url.Location = New System.Drawing.Point(16, 380)
        Me.lbl_Url.Name = "lbl_Url"
        Me.lbl_Url.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Url.TabIndex = 39
        Me.lbl_Url.Text = "Label2"
        '
        'lbl_VersieHeader
        '
        Me.lbl_VersieHeader.AutoSize = True
        Me.lbl_VersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VersieHeader.Location = New System.Drawing.Point(19, 149)
        Me.lbl_VersieHeader.Name = "lbl_VersieHeader"
        Me.lbl_VersieHeader.Size = New System.Drawing.Size(36, 13)
        Me.lbl_VersieHeader.TabIndex = 40
        Me.lbl_VersieHeader.Text = "Versie"
        '
        'lbl_Versie
        '
        Me.lbl_Versie.AutoSize = True
        Me.lbl_Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Versie.Location = New System.Drawing.Point(135, 149)
        Me.lbl_Versie.Name = "lbl_Versie"
        Me.lbl_Versie.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Versie.TabIndex = 41
        Me.lbl_Versie.Text = "Versie"
        '
        'lbl_LocatieHeader
        '
        Me.lbl_LocatieHeader.AutoSize = True
        Me.lbl_LocatieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LocatieHeader.Location = New System.Drawing.Point(19, 163)
        Me.lbl_LocatieHeader.Name = "lbl_LocatieHeader"
        Me.lbl_LocatieHeader.Size = New System.Drawing.Size(28, 13)
        Me.lbl_LocatieHeader.TabIndex = 42
        Me.lbl_LocatieHeader.Text = "Map"
        '
        'lbl_Locatie
        '
        Me.lbl_Locatie.AutoSize = True
        Me.lbl_Locatie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Locatie.Location = New System.Drawing.Point(135, 163)
        Me.lbl_Locatie.Name = "lbl_Locatie"
        Me.lbl_Locatie.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Locatie.TabIndex = 43
        Me.lbl_Locatie.Text = "locatie"
        '
        'lbl_HulpProgramma
        '
        Me.lbl_HulpProgramma.AutoSize = True
        Me.lbl_HulpProgramma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_HulpProgramma.Location = New System.Drawing.Point(19, 191)
        Me.lbl_HulpProgramma.Name = "lbl_HulpProgramma"
        Me.lbl_HulpProgramma.Size = New System.Drawing.Size(103, 13)
        Me.lbl_HulpProgramma.TabIndex = 44
        Me.lbl_HulpProgramma.Text = "Hulpprogramma's"
        '
        'lbl_Dll1Versie
        '
        Me.lbl_Dll1Versie.AutoSize = True
        Me.lbl_Dll1Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll1Versie.Location = New System.Drawing.Point(135, 215)
        Me.lbl_Dll1Versie.Name = "lbl_Dll1Versie"
        Me.lbl_Dll1Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll1Versie.TabIndex = 45
        Me.lbl_Dll1Versie.Text = "LogiSal Controls"
        '
        'lbl_Dll2Versie
        '
        Me.lbl_Dll2Versie.AutoSize = True
        Me.lbl_Dll2Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll2Versie.Location = New System.Drawing.Point(135, 233)
        Me.lbl_Dll2Versie.Name = "lbl_Dll2Versie"
        Me.lbl_Dll2Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll2Versie.TabIndex = 46
        Me.lbl_Dll2Versie.Text = ""
        '
        'lbl_Dll3Versie
        '
        Me.lbl_Dll3Versie.AutoSize = True
        Me.lbl_Dll3Versie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dll3Versie.Location = New System.Drawing.Point(135, 246)
        Me.lbl_Dll3Versie.Name = "lbl_Dll3Versie"
        Me.lbl_Dll3Versie.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Dll3Versie.TabIndex = 47
        Me.lbl_Dll3Versie.Text = ""
        '
        'lbl_Systeem
        '
        Me.lbl_Systeem.AutoSize = True
        Me.lbl_Systeem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Systeem.Location = New System.Drawing.Point(19, 269)
        Me.lbl_Systeem.Name = "lbl_Systeem"
        Me.lbl_Systeem.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Systeem.TabIndex = 48
        Me.lbl_Systeem.Text = "Systeem"
        '
        'lbl_OsVersieHeader
        '
        Me.lbl_OsVersieHeader.AutoSize = True
        Me.lbl_OsVersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OsVersieHeader.Location = New System.Drawing.Point(19, 290)
        Me.lbl_OsVersieHeader.Name = "lbl_OsVersieHeader"
        Me.lbl_OsVersieHeader.Size = New System.Drawing.Size(82, 13)
        Me.lbl_OsVersieHeader.TabIndex = 49
        Me.lbl_OsVersieHeader.Text = "Windows versie"
        '
        'lbl_OsVersie
        '
        Me.lbl_OsVersie.AutoSize = True
        Me.lbl_OsVersie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OsVersie.Location = New System.Drawing.Point(135, 290)
        Me.lbl_OsVersie.Name = "lbl_OsVersie"
        Me.lbl_OsVersie.Size = New System.Drawing.Size(82, 13)
        Me.lbl_OsVersie.TabIndex = 50
        Me.lbl_OsVersie.Text = "Windows versie"
        '
        'lbl_FrameworkVersieHeader
        '
        Me.lbl_FrameworkVersieHeader.AutoSize = True
        Me.lbl_FrameworkVersieHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrameworkVersieHeader.Location = New System.Drawing.Point(20, 308)
        Me.lbl_FrameworkVersieHeader.Name = "lbl_FrameworkVersieHeader"
        Me.lbl_FrameworkVersieHeader.Size = New System.Drawing.Size(90, 13)
        Me.lbl_FrameworkVersieHeader.TabIndex = 51
        Me.lbl_FrameworkVersieHeader.Text = "Framework versie"
        '
        'lbl_FrameworkVersie
        '
        Me.lbl_FrameworkVersie.AutoSize = True
        Me.lbl_FrameworkVersie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrameworkVersie.Location = New System.Drawing.Point(135, 308)
        Me.lbl_FrameworkVersie.Name = "lbl_FrameworkVersie"
        Me.lbl_FrameworkVersie.Size = New System.Drawing.Size(90, 13)
        Me.lbl_FrameworkVersie.TabIndex = 52
        Me.lbl_FrameworkVersie.Text = "Framework versie"
        '
        'frm_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 456)
        Me.Controls.Add(Me.lbl_FrameworkVersie)
        Me.Controls.Add(Me.lbl_FrameworkVersieHeader)
        Me.Controls.Add(Me.lbl_OsVersie)
        Me.Controls.Add(Me.lbl_OsVersieHeader)
        Me.Controls.Add(Me.lbl_Systeem)
        Me.Controls.Add(Me.lbl_Dll3Versie)
        Me.Controls.Add(Me.lbl_Dll2Versie)
        Me.Controls.Add(Me.lbl_Dll1Versie)
        Me.Controls.Add(Me.lbl_HulpProgramma)
        Me.Controls.Add(Me.lbl_Locatie)
        Me.Controls.Add(Me.lbl_LocatieHeader)
        Me.Controls.Add(Me.lbl_Versie)
        Me.Controls.Add(Me.lbl_VersieHeader)
        Me.Controls.Add(Me.lbl_Url)
        Me.Controls.Add(Me.lbl_Dll3)
        Me.Controls.Add(Me.lbl_Dll2)
        Me.Controls.Add(Me.lbl_Dll1)
        Me.Controls.Add(Me.lbl_Disclaimer)
        Me.Controls.Add(Me.cmd_Verkenner)
        Me.Controls.Add(Me.lbl_Omschrijving)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.lbl_ApplicationTitle)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Over LogiSal"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Omschrijving As System.Windows.Forms.Label
    Friend WithEvents cmd_Verkenner As System.Windows.Forms.Button
    Friend WithEvents lbl_Disclaimer As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Url As System.Windows.Forms.Label
    Friend WithEvents lbl_VersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_LocatieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_Locatie As System.Windows.Forms.Label
    Friend WithEvents lbl_HulpProgramma As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll1Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll2Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Dll3Versie As System.Windows.Forms.Label
    Friend WithEvents lbl_Systeem As System.Windows.Forms.Label
    Friend WithEvents lbl_OsVersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_OsVersie As System.Windows.Forms.Label
    Friend WithEvents lbl_FrameworkVersieHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_FrameworkVersie As System.Windows.Forms.Label
End Class
