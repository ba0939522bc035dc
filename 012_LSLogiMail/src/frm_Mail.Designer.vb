<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Mail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Mail))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lbl_FormTitle = New System.Windows.Forms.Label
        Me.cmd_SmtpSend = New System.Windows.Forms.Button
        Me.cmd_MailLokaal = New System.Windows.Forms.Button
        Me.cmd_Einde = New System.Windows.Forms.Button
        Me.txt_AfzEmail = New System.Windows.Forms.TextBox
        Me.txt_Aan = New System.Windows.Forms.TextBox
        Me.txt_CC = New System.Windows.Forms.TextBox
        Me.txt_BCC = New System.Windows.Forms.TextBox
        Me.txt_Onderwerp = New System.Windows.Forms.TextBox
        Me.lbl_AfzNaam = New System.Windows.Forms.Label
        Me.lbl_Aan = New System.Windows.Forms.Label
        Me.lbl_CC = New System.Windows.Forms.Label
        Me.lbl_Onderwerp = New System.Windows.Forms.Label
        Me.lbl_BCC = New System.Windows.Forms.Label
        Me.grp_Instellingen = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lgs_PauzeTussenMails = New LogiSal.LogiSalNumberBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chk_SSLUseStart = New System.Windows.Forms.CheckBox
        Me.lbl_Poorten = New System.Windows.Forms.Label
        Me.lst_Poorten = New System.Windows.Forms.ListBox
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.txt_Password = New System.Windows.Forms.TextBox
        Me.lbl_UserName = New System.Windows.Forms.Label
        Me.txt_UserName = New System.Windows.Forms.TextBox
        Me.lbl_Authenticatie = New System.Windows.Forms.Label
        Me.chk_Authenticatie = New System.Windows.Forms.CheckBox
        Me.lbl_MailServer = New System.Windows.Forms.Label
        Me.txt_MailServer = New System.Windows.Forms.TextBox
        Me.txt_Body = New System.Windows.Forms.TextBox
        Me.lsv_Bijlages = New System.Windows.Forms.ListView
        Me.cmd_Toevoegen = New System.Windows.Forms.Button
        Me.cmd_Verwijder = New System.Windows.Forms.Button
        Me.cmd_VerwijderAll = New System.Windows.Forms.Button
        Me.ofd_BestandToevoegen = New System.Windows.Forms.OpenFileDialog
        Me.bgw_MailBulkActions = New System.ComponentModel.BackgroundWorker
        Me.txt_AfzNaam = New System.Windows.Forms.TextBox
        Me.lbl_AfzEmail = New System.Windows.Forms.Label
        Me.btn_T1 = New System.Windows.Forms.Button
        Me.btn_T2 = New System.Windows.Forms.Button
        Me.btn_T3 = New System.Windows.Forms.Button
        Me.btn_T4 = New System.Windows.Forms.Button
        Me.btn_T5 = New System.Windows.Forms.Button
        Me.lbl_teksten = New System.Windows.Forms.Label
        Me.btn_T0 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Instellingen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(762, 99)
        Me.Panel1.TabIndex = 12
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(639, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(95, 58)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(12, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 1
        '
        'cmd_SmtpSend
        '
        Me.cmd_SmtpSend.Location = New System.Drawing.Point(603, 126)
        Me.cmd_SmtpSend.Name = "cmd_SmtpSend"
        Me.cmd_SmtpSend.Size = New System.Drawing.Size(134, 25)
        Me.cmd_SmtpSend.TabIndex = 13
        Me.cmd_SmtpSend.Text = "Verstuur via &SMTP"
        Me.cmd_SmtpSend.UseVisualStyleBackColor = True
        '
        'cmd_MailLokaal
        '
        Me.cmd_MailLokaal.Location = New System.Drawing.Point(604, 157)
        Me.cmd_MailLokaal.Name = "cmd_MailLokaal"
        Me.cmd_MailLokaal.Size = New System.Drawing.Size(134, 25)
        Me.cmd_MailLokaal.TabIndex = 14
        Me.cmd_MailLokaal.Text = "&Verstuur via e-mailpakket"
        Me.cmd_MailLokaal.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(603, 188)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(134, 25)
        Me.cmd_Einde.TabIndex = 15
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'txt_AfzEmail
        '
        Me.txt_AfzEmail.Location = New System.Drawing.Point(143, 149)
        Me.txt_AfzEmail.Name = "txt_AfzEmail"
        Me.txt_AfzEmail.Size = New System.Drawing.Size(213, 20)
        Me.txt_AfzEmail.TabIndex = 0
        '
        'txt_Aan
        '
        Me.txt_Aan.Location = New System.Drawing.Point(143, 174)
        Me.txt_Aan.Name = "txt_Aan"
        Me.txt_Aan.Size = New System.Drawing.Size(213, 20)
        Me.txt_Aan.TabIndex = 1
        '
        'txt_CC
        '
        Me.txt_CC.Location = New System.Drawing.Point(143, 200)
        Me.txt_CC.Name = "txt_CC"
        Me.txt_CC.Size = New System.Drawing.Size(213, 20)
        Me.txt_CC.TabIndex = 2
        '
        'txt_BCC
        '
        Me.txt_BCC.Location = New System.Drawing.Point(143, 226)
        Me.txt_BCC.Name = "txt_BCC"
        Me.txt_BCC.Size = New System.Drawing.Size(213, 20)
        Me.txt_BCC.TabIndex = 3
        '
        'txt_Onderwerp
        '
        Me.txt_Onderwerp.Location = New System.Drawing.Point(143, 252)
        Me.txt_Onderwerp.Name = "txt_Onderwerp"
        Me.txt_Onderwerp.Size = New System.Drawing.Size(213, 20)
        Me.txt_Onderwerp.TabIndex = 4
        '
        'lbl_AfzNaam
        '
        Me.lbl_AfzNaam.AutoSize = True
        Me.lbl_AfzNaam.Location = New System.Drawing.Point(15, 126)
        Me.lbl_AfzNaam.Name = "lbl_AfzNaam"
        Me.lbl_AfzNaam.Size = New System.Drawing.Size(105, 13)
        Me.lbl_AfzNaam.TabIndex = 21
        Me.lbl_AfzNaam.Text = "Afz Naam (optioneel)"
        '
        'lbl_Aan
        '
        Me.lbl_Aan.AutoSize = True
        Me.lbl_Aan.Location = New System.Drawing.Point(15, 177)
        Me.lbl_Aan.Name = "lbl_Aan"
        Me.lbl_Aan.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Aan.TabIndex = 22
        Me.lbl_Aan.Text = "Aan E-mailadres"
        '
        'lbl_CC
        '
        Me.lbl_CC.AutoSize = True
        Me.lbl_CC.Location = New System.Drawing.Point(15, 203)
        Me.lbl_CC.Name = "lbl_CC"
        Me.lbl_CC.Size = New System.Drawing.Size(21, 13)
        Me.lbl_CC.TabIndex = 23
        Me.lbl_CC.Text = "CC"
        '
        'lbl_Onderwerp
        '
        Me.lbl_Onderwerp.AutoSize = True
        Me.lbl_Onderwerp.Location = New System.Drawing.Point(15, 255)
        Me.lbl_Onderwerp.Name = "lbl_Onderwerp"
        Me.lbl_Onderwerp.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Onderwerp.TabIndex = 24
        Me.lbl_Onderwerp.Text = "Onderwerp"
        '
        'lbl_BCC
        '
        Me.lbl_BCC.AutoSize = True
        Me.lbl_BCC.Location = New System.Drawing.Point(15, 229)
        Me.lbl_BCC.Name = "lbl_BCC"
        Me.lbl_BCC.Size = New System.Drawing.Size(28, 13)
        Me.lbl_BCC.TabIndex = 25
        Me.lbl_BCC.Text = "BCC"
        '
        'grp_Instellingen
        '
        Me.grp_Instellingen.Controls.Add(Me.Label3)
        Me.grp_Instellingen.Controls.Add(Me.lgs_PauzeTussenMails)
        Me.grp_Instellingen.Controls.Add(Me.Label2)
        Me.grp_Instellingen.Controls.Add(Me.chk_SSLUseStart)
        Me.grp_Instellingen.Controls.Add(Me.lbl_Poorten)
        Me.grp_Instellingen.Controls.Add(Me.lst_Poorten)
        Me.grp_Instellingen.Controls.Add(Me.lbl_Password)
        Me.grp_Instellingen.Controls.Add(Me.txt_Password)
        Me.grp_Instellingen.Controls.Add(Me.lbl_UserName)
        Me.grp_Instellingen.Controls.Add(Me.txt_UserName)
        Me.grp_Instellingen.Controls.Add(Me.lbl_Authenticatie)
        Me.grp_Instellingen.Controls.Add(Me.chk_Authenticatie)
        Me.grp_Instellingen.Controls.Add(Me.lbl_MailServer)
        Me.grp_Instellingen.Controls.Add(Me.txt_MailServer)
        Me.grp_Instellingen.Location = New System.Drawing.Point(18, 295)
        Me.grp_Instellingen.Name = "grp_Instellingen"
        Me.grp_Instellingen.Size = New System.Drawing.Size(323, 241)
        Me.grp_Instellingen.TabIndex = 26
        Me.grp_Instellingen.TabStop = False
        Me.grp_Instellingen.Text = "Instellingen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Pauze tussen mails (sec)"
        '
        'lgs_PauzeTussenMails
        '
        Me.lgs_PauzeTussenMails.AantalDecimalen = 0
        Me.lgs_PauzeTussenMails.AllowMinSign = False
        Me.lgs_PauzeTussenMails.AutoFill = False
        Me.lgs_PauzeTussenMails.Currency = False
        Me.lgs_PauzeTussenMails.Location = New System.Drawing.Point(150, 207)
        Me.lgs_PauzeTussenMails.MaxLength = 3
        Me.lgs_PauzeTussenMails.Name = "lgs_PauzeTussenMails"
        Me.lgs_PauzeTussenMails.Percentage = False
        Me.lgs_PauzeTussenMails.SelectAllOnFocus = True
        Me.lgs_PauzeTussenMails.Size = New System.Drawing.Size(36, 20)
        Me.lgs_PauzeTussenMails.TabIndex = 12
        Me.lgs_PauzeTussenMails.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "SSL UseStart TLS"
        '
        'chk_SSLUseStart
        '
        Me.chk_SSLUseStart.AutoSize = True
        Me.chk_SSLUseStart.Location = New System.Drawing.Point(150, 186)
        Me.chk_SSLUseStart.Name = "chk_SSLUseStart"
        Me.chk_SSLUseStart.Size = New System.Drawing.Size(15, 14)
        Me.chk_SSLUseStart.TabIndex = 11
        Me.chk_SSLUseStart.UseVisualStyleBackColor = True
        '
        'lbl_Poorten
        '
        Me.lbl_Poorten.AutoSize = True
        Me.lbl_Poorten.Location = New System.Drawing.Point(15, 126)
        Me.lbl_Poorten.Name = "lbl_Poorten"
        Me.lbl_Poorten.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Poorten.TabIndex = 9
        Me.lbl_Poorten.Text = "Poort"
        '
        'lst_Poorten
        '
        Me.lst_Poorten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Poorten.FormattingEnabled = True
        Me.lst_Poorten.Items.AddRange(New Object() {"25", "587", "465", "2626"})
        Me.lst_Poorten.Location = New System.Drawing.Point(150, 126)
        Me.lst_Poorten.Name = "lst_Poorten"
        Me.lst_Poorten.Size = New System.Drawing.Size(36, 54)
        Me.lst_Poorten.TabIndex = 10
        '
        'lbl_Password
        '
        Me.lbl_Password.AutoSize = True
        Me.lbl_Password.Location = New System.Drawing.Point(15, 102)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Password.TabIndex = 7
        Me.lbl_Password.Text = "Wachtwoord"
        '
        'txt_Password
        '
        Me.txt_Password.Enabled = False
        Me.txt_Password.Location = New System.Drawing.Point(150, 99)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(146, 20)
        Me.txt_Password.TabIndex = 9
        '
        'lbl_UserName
        '
        Me.lbl_UserName.AutoSize = True
        Me.lbl_UserName.Location = New System.Drawing.Point(15, 76)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(84, 13)
        Me.lbl_UserName.TabIndex = 5
        Me.lbl_UserName.Text = "Gebruikersnaam"
        '
        'txt_UserName
        '
        Me.txt_UserName.Enabled = False
        Me.txt_UserName.Location = New System.Drawing.Point(150, 73)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(146, 20)
        Me.txt_UserName.TabIndex = 8
        '
        'lbl_Authenticatie
        '
        Me.lbl_Authenticatie.AutoSize = True
        Me.lbl_Authenticatie.Location = New System.Drawing.Point(15, 53)
        Me.lbl_Authenticatie.Name = "lbl_Authenticatie"
        Me.lbl_Authenticatie.Size = New System.Drawing.Size(89, 13)
        Me.lbl_Authenticatie.TabIndex = 3
        Me.lbl_Authenticatie.Text = "Met authenticatie"
        '
        'chk_Authenticatie
        '
        Me.chk_Authenticatie.AutoSize = True
        Me.chk_Authenticatie.Location = New System.Drawing.Point(150, 53)
        Me.chk_Authenticatie.Name = "chk_Authenticatie"
        Me.chk_Authenticatie.Size = New System.Drawing.Size(15, 14)
        Me.chk_Authenticatie.TabIndex = 7
        Me.chk_Authenticatie.UseVisualStyleBackColor = True
        '
        'lbl_MailServer
        '
        Me.lbl_MailServer.AutoSize = True
        Me.lbl_MailServer.Location = New System.Drawing.Point(15, 29)
        Me.lbl_MailServer.Name = "lbl_MailServer"
        Me.lbl_MailServer.Size = New System.Drawing.Size(60, 13)
        Me.lbl_MailServer.TabIndex = 1
        Me.lbl_MailServer.Text = "Mail Server"
        '
        'txt_MailServer
        '
        Me.txt_MailServer.Location = New System.Drawing.Point(150, 26)
        Me.txt_MailServer.Name = "txt_MailServer"
        Me.txt_MailServer.Size = New System.Drawing.Size(146, 20)
        Me.txt_MailServer.TabIndex = 6
        '
        'txt_Body
        '
        Me.txt_Body.Location = New System.Drawing.Point(353, 300)
        Me.txt_Body.Multiline = True
        Me.txt_Body.Name = "txt_Body"
        Me.txt_Body.Size = New System.Drawing.Size(385, 236)
        Me.txt_Body.TabIndex = 5
        '
        'lsv_Bijlages
        '
        Me.lsv_Bijlages.FullRowSelect = True
        Me.lsv_Bijlages.Location = New System.Drawing.Point(18, 552)
        Me.lsv_Bijlages.Name = "lsv_Bijlages"
        Me.lsv_Bijlages.Size = New System.Drawing.Size(720, 104)
        Me.lsv_Bijlages.TabIndex = 28
        Me.lsv_Bijlages.UseCompatibleStateImageBehavior = False
        Me.lsv_Bijlages.View = System.Windows.Forms.View.Details
        '
        'cmd_Toevoegen
        '
        Me.cmd_Toevoegen.Location = New System.Drawing.Point(18, 662)
        Me.cmd_Toevoegen.Name = "cmd_Toevoegen"
        Me.cmd_Toevoegen.Size = New System.Drawing.Size(100, 23)
        Me.cmd_Toevoegen.TabIndex = 29
        Me.cmd_Toevoegen.Text = "Bijlage toevoegen"
        Me.cmd_Toevoegen.UseVisualStyleBackColor = True
        '
        'cmd_Verwijder
        '
        Me.cmd_Verwijder.Location = New System.Drawing.Point(124, 662)
        Me.cmd_Verwijder.Name = "cmd_Verwijder"
        Me.cmd_Verwijder.Size = New System.Drawing.Size(103, 23)
        Me.cmd_Verwijder.TabIndex = 30
        Me.cmd_Verwijder.Text = "Bijlage verwijderen"
        Me.cmd_Verwijder.UseVisualStyleBackColor = True
        '
        'cmd_VerwijderAll
        '
        Me.cmd_VerwijderAll.Location = New System.Drawing.Point(233, 662)
        Me.cmd_VerwijderAll.Name = "cmd_VerwijderAll"
        Me.cmd_VerwijderAll.Size = New System.Drawing.Size(140, 23)
        Me.cmd_VerwijderAll.TabIndex = 31
        Me.cmd_VerwijderAll.Text = "Alle bijlagen verwijderen"
        Me.cmd_VerwijderAll.UseVisualStyleBackColor = True
        '
        'bgw_MailBulkActions
        '
        '
        'txt_AfzNaam
        '
        Me.txt_AfzNaam.Location = New System.Drawing.Point(143, 123)
        Me.txt_AfzNaam.Name = "txt_AfzNaam"
        Me.txt_AfzNaam.Size = New System.Drawing.Size(213, 20)
        Me.txt_AfzNaam.TabIndex = 32
        '
        'lbl_AfzEmail
        '
        Me.lbl_AfzEmail.AutoSize = True
        Me.lbl_AfzEmail.Location = New System.Drawing.Point(15, 152)
        Me.lbl_AfzEmail.Name = "lbl_AfzEmail"
        Me.lbl_AfzEmail.Size = New System.Drawing.Size(79, 13)
        Me.lbl_AfzEmail.TabIndex = 33
        Me.lbl_AfzEmail.Text = "Afz E-mailadres"
        '
        'btn_T1
        '
        Me.btn_T1.Location = New System.Drawing.Point(528, 269)
        Me.btn_T1.Name = "btn_T1"
        Me.btn_T1.Size = New System.Drawing.Size(30, 25)
        Me.btn_T1.TabIndex = 34
        Me.btn_T1.Text = "T1"
        Me.btn_T1.UseVisualStyleBackColor = True
        '
        'btn_T2
        '
        Me.btn_T2.Location = New System.Drawing.Point(564, 269)
        Me.btn_T2.Name = "btn_T2"
        Me.btn_T2.Size = New System.Drawing.Size(30, 25)
        Me.btn_T2.TabIndex = 35
        Me.btn_T2.Text = "T2"
        Me.btn_T2.UseVisualStyleBackColor = True
        '
        'btn_T3
        '
        Me.btn_T3.Location = New System.Drawing.Point(600, 269)
        Me.btn_T3.Name = "btn_T3"
        Me.btn_T3.Size = New System.Drawing.Size(30, 25)
        Me.btn_T3.TabIndex = 36
        Me.btn_T3.Text = "T3"
        Me.btn_T3.UseVisualStyleBackColor = True
        '
        'btn_T4
        '
        Me.btn_T4.Location = New System.Drawing.Point(636, 269)
        Me.btn_T4.Name = "btn_T4"
        Me.btn_T4.Size = New System.Drawing.Size(30, 25)
        Me.btn_T4.TabIndex = 37
        Me.btn_T4.Text = "T4"
        Me.btn_T4.UseVisualStyleBackColor = True
        '
        'btn_T5
        '
        Me.btn_T5.Location = New System.Drawing.Point(672, 269)
        Me.btn_T5.Name = "btn_T5"
        Me.btn_T5.Size = New System.Drawing.Size(30, 25)
        Me.btn_T5.TabIndex = 38
        Me.btn_T5.Text = "T5"
        Me.btn_T5.UseVisualStyleBackColor = True
        '
        'lbl_teksten
        '
        Me.lbl_teksten.AutoSize = True
        Me.lbl_teksten.Location = New System.Drawing.Point(380, 275)
        Me.lbl_teksten.Name = "lbl_teksten"
        Me.lbl_teksten.Size = New System.Drawing.Size(132, 13)
        Me.lbl_teksten.TabIndex = 39
        Me.lbl_teksten.Text = "Kies een alternatieve tekst"
        '
        'btn_T0
        '
        Me.btn_T0.Location = New System.Drawing.Point(708, 269)
        Me.btn_T0.Name = "btn_T0"
        Me.btn_T0.Size = New System.Drawing.Size(30, 25)
        Me.btn_T0.TabIndex = 40
        Me.btn_T0.Text = "T0"
        Me.btn_T0.UseVisualStyleBackColor = True
        '
        'frm_Mail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 699)
        Me.Controls.Add(Me.btn_T0)
        Me.Controls.Add(Me.lbl_teksten)
        Me.Controls.Add(Me.btn_T5)
        Me.Controls.Add(Me.btn_T4)
        Me.Controls.Add(Me.btn_T3)
        Me.Controls.Add(Me.btn_T2)
        Me.Controls.Add(Me.btn_T1)
        Me.Controls.Add(Me.lbl_AfzEmail)
        Me.Controls.Add(Me.txt_AfzNaam)
        Me.Controls.Add(Me.cmd_VerwijderAll)
        Me.Controls.Add(Me.cmd_Verwijder)
        Me.Controls.Add(Me.cmd_Toevoegen)
        Me.Controls.Add(Me.lsv_Bijlages)
        Me.Controls.Add(Me.txt_Body)
        Me.Controls.Add(Me.grp_Instellingen)
        Me.Controls.Add(Me.lbl_BCC)
        Me.Controls.Add(Me.lbl_Onderwerp)
        Me.Controls.Add(Me.lbl_CC)
        Me.Controls.Add(Me.lbl_Aan)
        Me.Controls.Add(Me.lbl_AfzNaam)
        Me.Controls.Add(Me.txt_Onderwerp)
        Me.Controls.Add(Me.txt_BCC)
        Me.Controls.Add(Me.txt_CC)
        Me.Controls.Add(Me.txt_Aan)
        Me.Controls.Add(Me.txt_AfzEmail)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_MailLokaal)
        Me.Controls.Add(Me.cmd_SmtpSend)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Mail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LogiMail e-mailprogramma"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Instellingen.ResumeLayout(False)
        Me.grp_Instellingen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_SmtpSend As System.Windows.Forms.Button
    Friend WithEvents cmd_MailLokaal As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents txt_AfzEmail As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aan As System.Windows.Forms.TextBox
    Friend WithEvents txt_CC As System.Windows.Forms.TextBox
    Friend WithEvents txt_BCC As System.Windows.Forms.TextBox
    Friend WithEvents txt_Onderwerp As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AfzNaam As System.Windows.Forms.Label
    Friend WithEvents lbl_Aan As System.Windows.Forms.Label
    Friend WithEvents lbl_CC As System.Windows.Forms.Label
    Friend WithEvents lbl_Onderwerp As System.Windows.Forms.Label
    Friend WithEvents lbl_BCC As System.Windows.Forms.Label
    Friend WithEvents grp_Instellingen As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_MailServer As System.Windows.Forms.Label
    Friend WithEvents txt_MailServer As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Authenticatie As System.Windows.Forms.Label
    Friend WithEvents chk_Authenticatie As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_UserName As System.Windows.Forms.Label
    Friend WithEvents txt_UserName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_SSLUseStart As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SSLEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Poorten As System.Windows.Forms.Label
    Friend WithEvents lst_Poorten As System.Windows.Forms.ListBox
    Friend WithEvents txt_Body As System.Windows.Forms.TextBox
    Friend WithEvents lsv_Bijlages As System.Windows.Forms.ListView
    Friend WithEvents cmd_Toevoegen As System.Windows.Forms.Button
    Friend WithEvents cmd_Verwijder As System.Windows.Forms.Button
    Friend WithEvents cmd_VerwijderAll As System.Windows.Forms.Button
    Friend WithEvents ofd_BestandToevoegen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bgw_MailBulkActions As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lgs_PauzeTussenMails As LogiSal.LogiSalNumberBox
    Friend WithEvents txt_AfzNaam As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AfzEmail As System.Windows.Forms.Label
    Friend WithEvents btn_T1 As System.Windows.Forms.Button
    Friend WithEvents btn_T2 As System.Windows.Forms.Button
    Friend WithEvents btn_T3 As System.Windows.Forms.Button
    Friend WithEvents btn_T4 As System.Windows.Forms.Button
    Friend WithEvents btn_T5 As System.Windows.Forms.Button
    Friend WithEvents lbl_teksten As System.Windows.Forms.Label
    Friend WithEvents btn_T0 As System.Windows.Forms.Button

End Class
