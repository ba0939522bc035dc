<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Reorg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Reorg))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_Logboek = New System.Windows.Forms.Label()
        Me.lbl_Werkgevers = New System.Windows.Forms.Label()
        Me.lst_Logboek = New System.Windows.Forms.ListBox()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.cmd_Start = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.chk_SlipFilesCheck = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(713, 85)
        Me.Panel1.TabIndex = 26
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(540, 52)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(605, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_Logboek
        '
        Me.lbl_Logboek.AutoSize = True
        Me.lbl_Logboek.Location = New System.Drawing.Point(24, 115)
        Me.lbl_Logboek.Name = "lbl_Logboek"
        Me.lbl_Logboek.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Logboek.TabIndex = 27
        Me.lbl_Logboek.Text = "Logboek:"
        '
        'lbl_Werkgevers
        '
        Me.lbl_Werkgevers.AutoSize = True
        Me.lbl_Werkgevers.Location = New System.Drawing.Point(451, 115)
        Me.lbl_Werkgevers.Name = "lbl_Werkgevers"
        Me.lbl_Werkgevers.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Werkgevers.TabIndex = 28
        Me.lbl_Werkgevers.Text = "Werkgevers:"
        '
        'lst_Logboek
        '
        Me.lst_Logboek.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Logboek.FormattingEnabled = True
        Me.lst_Logboek.Location = New System.Drawing.Point(27, 131)
        Me.lst_Logboek.Name = "lst_Logboek"
        Me.lst_Logboek.Size = New System.Drawing.Size(415, 223)
        Me.lst_Logboek.TabIndex = 29
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(454, 131)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(137, 223)
        Me.lst_Werkgevers.TabIndex = 30
        '
        'cmd_Start
        '
        Me.cmd_Start.Location = New System.Drawing.Point(606, 131)
        Me.cmd_Start.Name = "cmd_Start"
        Me.cmd_Start.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Start.TabIndex = 31
        Me.cmd_Start.Text = "&Start"
        Me.cmd_Start.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(606, 160)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 32
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'chk_SlipFilesCheck
        '
        Me.chk_SlipFilesCheck.AutoSize = True
        Me.chk_SlipFilesCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SlipFilesCheck.Location = New System.Drawing.Point(27, 364)
        Me.chk_SlipFilesCheck.Name = "chk_SlipFilesCheck"
        Me.chk_SlipFilesCheck.Size = New System.Drawing.Size(213, 17)
        Me.chk_SlipFilesCheck.TabIndex = 33
        Me.chk_SlipFilesCheck.Text = "Ook de boekingsbestanden controleren"
        Me.chk_SlipFilesCheck.UseVisualStyleBackColor = True
        '
        'frm_Reorg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(717, 393)
        Me.Controls.Add(Me.chk_SlipFilesCheck)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Start)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.lst_Logboek)
        Me.Controls.Add(Me.lbl_Werkgevers)
        Me.Controls.Add(Me.lbl_Logboek)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Reorg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reorganiseren Bestanden"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Logboek As System.Windows.Forms.Label
    Friend WithEvents lbl_Werkgevers As System.Windows.Forms.Label
    Friend WithEvents lst_Logboek As System.Windows.Forms.ListBox
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Start As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents chk_SlipFilesCheck As System.Windows.Forms.CheckBox
End Class
