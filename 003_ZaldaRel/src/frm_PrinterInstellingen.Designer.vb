<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PrinterInstellingen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PrinterInstellingen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.grp_SelecteerPrinter = New System.Windows.Forms.GroupBox()
        Me.lbl_Printer = New System.Windows.Forms.Label()
        Me.cmd_PrinterSelect = New System.Windows.Forms.Button()
        Me.grp_EmailInstellingen = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_EmailAfzenderDisplayName = New System.Windows.Forms.TextBox()
        Me.txt_Bcc = New System.Windows.Forms.TextBox()
        Me.lbl_Bcc = New System.Windows.Forms.Label()
        Me.chk_SslUseStartTls = New System.Windows.Forms.CheckBox()
        Me.lbl_EmailPoorten = New System.Windows.Forms.Label()
        Me.lst_Poorten = New System.Windows.Forms.ListBox()
        Me.lbl_EmailAfzender = New System.Windows.Forms.Label()
        Me.txt_EmailAfzender = New System.Windows.Forms.TextBox()
        Me.lbl_WachtWoord = New System.Windows.Forms.Label()
        Me.txt_WachtWoord = New System.Windows.Forms.TextBox()
        Me.lbl_GebruikersNaam = New System.Windows.Forms.Label()
        Me.txt_GebruikersNaam = New System.Windows.Forms.TextBox()
        Me.chk_Authenticatie = New System.Windows.Forms.CheckBox()
        Me.lbl_ServerNaam = New System.Windows.Forms.Label()
        Me.txt_ServerNaam = New System.Windows.Forms.TextBox()
        Me.chk_EmailSmtp = New System.Windows.Forms.CheckBox()
        Me.chk_EmailVeilig = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelecteerPrinter.SuspendLayout()
        Me.grp_EmailInstellingen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(679, 156)
        Me.Panel1.TabIndex = 30
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(474, 130)
        Me.lbl_FormTitle.TabIndex = 26
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.BackColor = System.Drawing.Color.White
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(568, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 50)
        Me.pcb_Logo.TabIndex = 27
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(568, 193)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 31
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'grp_SelecteerPrinter
        '
        Me.grp_SelecteerPrinter.Controls.Add(Me.lbl_Printer)
        Me.grp_SelecteerPrinter.Controls.Add(Me.cmd_PrinterSelect)
        Me.grp_SelecteerPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_SelecteerPrinter.Location = New System.Drawing.Point(24, 189)
        Me.grp_SelecteerPrinter.Name = "grp_SelecteerPrinter"
        Me.grp_SelecteerPrinter.Size = New System.Drawing.Size(528, 101)
        Me.grp_SelecteerPrinter.TabIndex = 32
        Me.grp_SelecteerPrinter.TabStop = False
        Me.grp_SelecteerPrinter.Text = "Printer instellingen"
        '
        'lbl_Printer
        '
        Me.lbl_Printer.AutoSize = True
        Me.lbl_Printer.Location = New System.Drawing.Point(29, 72)
        Me.lbl_Printer.Name = "lbl_Printer"
        Me.lbl_Printer.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Printer.TabIndex = 1
        '
        'cmd_PrinterSelect
        '
        Me.cmd_PrinterSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_PrinterSelect.Location = New System.Drawing.Point(36, 32)
        Me.cmd_PrinterSelect.Name = "cmd_PrinterSelect"
        Me.cmd_PrinterSelect.Size = New System.Drawing.Size(105, 23)
        Me.cmd_PrinterSelect.TabIndex = 1
        Me.cmd_PrinterSelect.Text = "Selecteer &Printer"
        Me.cmd_PrinterSelect.UseVisualStyleBackColor = True
        '
        'grp_EmailInstellingen
        '
        Me.grp_EmailInstellingen.Controls.Add(Me.Label1)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_EmailAfzenderDisplayName)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_Bcc)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_Bcc)
        Me.grp_EmailInstellingen.Controls.Add(Me.chk_SslUseStartTls)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_EmailPoorten)
        Me.grp_EmailInstellingen.Controls.Add(Me.lst_Poorten)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_EmailAfzender)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_EmailAfzender)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_WachtWoord)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_WachtWoord)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_GebruikersNaam)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_GebruikersNaam)
        Me.grp_EmailInstellingen.Controls.Add(Me.chk_Authenticatie)
        Me.grp_EmailInstellingen.Controls.Add(Me.lbl_ServerNaam)
        Me.grp_EmailInstellingen.Controls.Add(Me.txt_ServerNaam)
        Me.grp_EmailInstellingen.Controls.Add(Me.chk_EmailSmtp)
        Me.grp_EmailInstellingen.Controls.Add(Me.chk_EmailVeilig)
        Me.grp_EmailInstellingen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_EmailInstellingen.Location = New System.Drawing.Point(24, 319)
        Me.grp_EmailInstellingen.Name = "grp_EmailInstellingen"
        Me.grp_EmailInstellingen.Size = New System.Drawing.Size(527, 336)
        Me.grp_EmailInstellingen.TabIndex = 33
        Me.grp_EmailInstellingen.TabStop = False
        Me.grp_EmailInstellingen.Text = "E-mail instellingen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Afzender naam (optioneel)"
        '
        'txt_EmailAfzenderDisplayName
        '
        Me.txt_EmailAfzenderDisplayName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_EmailAfzenderDisplayName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmailAfzenderDisplayName.Location = New System.Drawing.Point(261, 171)
        Me.txt_EmailAfzenderDisplayName.Name = "txt_EmailAfzenderDisplayName"
        Me.txt_EmailAfzenderDisplayName.Size = New System.Drawing.Size(171, 20)
        Me.txt_EmailAfzenderDisplayName.TabIndex = 10
        '
        'txt_Bcc
        '
        Me.txt_Bcc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Bcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bcc.Location = New System.Drawing.Point(261, 223)
        Me.txt_Bcc.Name = "txt_Bcc"
        Me.txt_Bcc.Size = New System.Drawing.Size(171, 20)
        Me.txt_Bcc.TabIndex = 12
        '
        'lbl_Bcc
        '
        Me.lbl_Bcc.AutoSize = True
        Me.lbl_Bcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Bcc.Location = New System.Drawing.Point(33, 225)
        Me.lbl_Bcc.Name = "lbl_Bcc"
        Me.lbl_Bcc.Size = New System.Drawing.Size(82, 13)
        Me.lbl_Bcc.TabIndex = 23
        Me.lbl_Bcc.Text = "Bcc e-mailadres"
        '
        'chk_SslUseStartTls
        '
        Me.chk_SslUseStartTls.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SslUseStartTls.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SslUseStartTls.Location = New System.Drawing.Point(32, 307)
        Me.chk_SslUseStartTls.Name = "chk_SslUseStartTls"
        Me.chk_SslUseStartTls.Size = New System.Drawing.Size(244, 17)
        Me.chk_SslUseStartTls.TabIndex = 14
        Me.chk_SslUseStartTls.Text = "SSL UseStart TLS"
        Me.chk_SslUseStartTls.UseVisualStyleBackColor = True
        '
        'lbl_EmailPoorten
        '
        Me.lbl_EmailPoorten.AutoSize = True
        Me.lbl_EmailPoorten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_EmailPoorten.Location = New System.Drawing.Point(33, 248)
        Me.lbl_EmailPoorten.Name = "lbl_EmailPoorten"
        Me.lbl_EmailPoorten.Size = New System.Drawing.Size(32, 13)
        Me.lbl_EmailPoorten.TabIndex = 17
        Me.lbl_EmailPoorten.Text = "Poort"
        '
        'lst_Poorten
        '
        Me.lst_Poorten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Poorten.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_Poorten.FormattingEnabled = True
        Me.lst_Poorten.Items.AddRange(New Object() {"25", "587", "465", "2626"})
        Me.lst_Poorten.Location = New System.Drawing.Point(261, 248)
        Me.lst_Poorten.Name = "lst_Poorten"
        Me.lst_Poorten.Size = New System.Drawing.Size(55, 54)
        Me.lst_Poorten.TabIndex = 13
        '
        'lbl_EmailAfzender
        '
        Me.lbl_EmailAfzender.AutoSize = True
        Me.lbl_EmailAfzender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_EmailAfzender.Location = New System.Drawing.Point(33, 199)
        Me.lbl_EmailAfzender.Name = "lbl_EmailAfzender"
        Me.lbl_EmailAfzender.Size = New System.Drawing.Size(105, 13)
        Me.lbl_EmailAfzender.TabIndex = 13
        Me.lbl_EmailAfzender.Text = "Afzender e-mailadres"
        '
        'txt_EmailAfzender
        '
        Me.txt_EmailAfzender.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_EmailAfzender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmailAfzender.Location = New System.Drawing.Point(261, 197)
        Me.txt_EmailAfzender.Name = "txt_EmailAfzender"
        Me.txt_EmailAfzender.Size = New System.Drawing.Size(171, 20)
        Me.txt_EmailAfzender.TabIndex = 11
        '
        'lbl_WachtWoord
        '
        Me.lbl_WachtWoord.AutoSize = True
        Me.lbl_WachtWoord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WachtWoord.Location = New System.Drawing.Point(33, 146)
        Me.lbl_WachtWoord.Name = "lbl_WachtWoord"
        Me.lbl_WachtWoord.Size = New System.Drawing.Size(68, 13)
        Me.lbl_WachtWoord.TabIndex = 11
        Me.lbl_WachtWoord.Text = "Wachtwoord"
        '
        'txt_WachtWoord
        '
        Me.txt_WachtWoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_WachtWoord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_WachtWoord.Location = New System.Drawing.Point(261, 144)
        Me.txt_WachtWoord.Name = "txt_WachtWoord"
        Me.txt_WachtWoord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_WachtWoord.Size = New System.Drawing.Size(171, 20)
        Me.txt_WachtWoord.TabIndex = 9
        '
        'lbl_GebruikersNaam
        '
        Me.lbl_GebruikersNaam.AutoSize = True
        Me.lbl_GebruikersNaam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_GebruikersNaam.Location = New System.Drawing.Point(33, 120)
        Me.lbl_GebruikersNaam.Name = "lbl_GebruikersNaam"
        Me.lbl_GebruikersNaam.Size = New System.Drawing.Size(84, 13)
        Me.lbl_GebruikersNaam.TabIndex = 9
        Me.lbl_GebruikersNaam.Text = "Gebruikersnaam"
        '
        'txt_GebruikersNaam
        '
        Me.txt_GebruikersNaam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_GebruikersNaam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_GebruikersNaam.Location = New System.Drawing.Point(261, 118)
        Me.txt_GebruikersNaam.Name = "txt_GebruikersNaam"
        Me.txt_GebruikersNaam.Size = New System.Drawing.Size(171, 20)
        Me.txt_GebruikersNaam.TabIndex = 8
        '
        'chk_Authenticatie
        '
        Me.chk_Authenticatie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Authenticatie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Authenticatie.Location = New System.Drawing.Point(32, 97)
        Me.chk_Authenticatie.Name = "chk_Authenticatie"
        Me.chk_Authenticatie.Size = New System.Drawing.Size(244, 17)
        Me.chk_Authenticatie.TabIndex = 7
        Me.chk_Authenticatie.Text = "Gebruik authenticatie"
        Me.chk_Authenticatie.UseVisualStyleBackColor = True
        '
        'lbl_ServerNaam
        '
        Me.lbl_ServerNaam.AutoSize = True
        Me.lbl_ServerNaam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ServerNaam.Location = New System.Drawing.Point(33, 75)
        Me.lbl_ServerNaam.Name = "lbl_ServerNaam"
        Me.lbl_ServerNaam.Size = New System.Drawing.Size(64, 13)
        Me.lbl_ServerNaam.TabIndex = 5
        Me.lbl_ServerNaam.Text = "Servernaam"
        '
        'txt_ServerNaam
        '
        Me.txt_ServerNaam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ServerNaam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ServerNaam.Location = New System.Drawing.Point(261, 73)
        Me.txt_ServerNaam.Name = "txt_ServerNaam"
        Me.txt_ServerNaam.Size = New System.Drawing.Size(171, 20)
        Me.txt_ServerNaam.TabIndex = 4
        Me.txt_ServerNaam.Text = "smtp.gmail.com"
        '
        'chk_EmailSmtp
        '
        Me.chk_EmailSmtp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_EmailSmtp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_EmailSmtp.Location = New System.Drawing.Point(32, 54)
        Me.chk_EmailSmtp.Name = "chk_EmailSmtp"
        Me.chk_EmailSmtp.Size = New System.Drawing.Size(244, 17)
        Me.chk_EmailSmtp.TabIndex = 3
        Me.chk_EmailSmtp.Text = "E-mailen dmv SMTP"
        Me.chk_EmailSmtp.UseVisualStyleBackColor = True
        '
        'chk_EmailVeilig
        '
        Me.chk_EmailVeilig.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_EmailVeilig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_EmailVeilig.Location = New System.Drawing.Point(32, 31)
        Me.chk_EmailVeilig.Name = "chk_EmailVeilig"
        Me.chk_EmailVeilig.Size = New System.Drawing.Size(244, 17)
        Me.chk_EmailVeilig.TabIndex = 2
        Me.chk_EmailVeilig.Text = "E-mailen slips via extra veilige methode"
        Me.chk_EmailVeilig.UseVisualStyleBackColor = True
        '
        'frm_PrinterInstellingen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 675)
        Me.Controls.Add(Me.grp_EmailInstellingen)
        Me.Controls.Add(Me.pcb_Logo)
        Me.Controls.Add(Me.grp_SelecteerPrinter)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_PrinterInstellingen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Standaard Printer en E-mail"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelecteerPrinter.ResumeLayout(False)
        Me.grp_SelecteerPrinter.PerformLayout()
        Me.grp_EmailInstellingen.ResumeLayout(False)
        Me.grp_EmailInstellingen.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents grp_SelecteerPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_PrinterSelect As System.Windows.Forms.Button
    Friend WithEvents lbl_Printer As System.Windows.Forms.Label
    Friend WithEvents grp_EmailInstellingen As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_GebruikersNaam As System.Windows.Forms.Label
    Friend WithEvents txt_GebruikersNaam As System.Windows.Forms.TextBox
    Friend WithEvents chk_Authenticatie As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_ServerNaam As System.Windows.Forms.Label
    Friend WithEvents txt_ServerNaam As System.Windows.Forms.TextBox
    Friend WithEvents chk_EmailSmtp As System.Windows.Forms.CheckBox
    Friend WithEvents chk_EmailVeilig As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_WachtWoord As System.Windows.Forms.Label
    Friend WithEvents txt_WachtWoord As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EmailAfzender As System.Windows.Forms.Label
    Friend WithEvents txt_EmailAfzender As System.Windows.Forms.TextBox
    Friend WithEvents chk_SslUseStartTls As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_EmailPoorten As System.Windows.Forms.Label
    Friend WithEvents lst_Poorten As System.Windows.Forms.ListBox
    Friend WithEvents txt_Bcc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Bcc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_EmailAfzenderDisplayName As System.Windows.Forms.TextBox
End Class
