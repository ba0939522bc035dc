<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Koppeling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Koppeling))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lst_Koppelingen = New System.Windows.Forms.ListBox()
        Me.lbl_Uitleg = New System.Windows.Forms.Label()
        Me.cmd_Terug = New System.Windows.Forms.Button()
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
        Me.Panel1.Size = New System.Drawing.Size(522, 99)
        Me.Panel1.TabIndex = 37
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
        Me.pcb_Logo.Location = New System.Drawing.Point(414, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lst_Koppelingen
        '
        Me.lst_Koppelingen.FormattingEnabled = True
        Me.lst_Koppelingen.Location = New System.Drawing.Point(13, 124)
        Me.lst_Koppelingen.Name = "lst_Koppelingen"
        Me.lst_Koppelingen.Size = New System.Drawing.Size(152, 264)
        Me.lst_Koppelingen.TabIndex = 38
        '
        'lbl_Uitleg
        '
        Me.lbl_Uitleg.AutoSize = True
        Me.lbl_Uitleg.Location = New System.Drawing.Point(196, 124)
        Me.lbl_Uitleg.Name = "lbl_Uitleg"
        Me.lbl_Uitleg.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Uitleg.TabIndex = 39
        Me.lbl_Uitleg.Text = "lbl_Uitleg"
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(414, 124)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Terug.TabIndex = 40
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'frm_Koppeling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 414)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.lbl_Uitleg)
        Me.Controls.Add(Me.lst_Koppelingen)
        Me.Controls.Add(Me.Panel1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Koppeling"
        Me.Text = "Koppeling"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lst_Koppelingen As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Uitleg As System.Windows.Forms.Label
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
End Class
