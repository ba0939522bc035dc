<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm3Procent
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm3Procent))
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.LblNm = New System.Windows.Forms.Label()
        Me.LblOud = New System.Windows.Forms.Label()
        Me.lblNw = New System.Windows.Forms.Label()
        Me.lblSectOud = New System.Windows.Forms.Label()
        Me.LblSectNw = New System.Windows.Forms.Label()
        Me.GProcOud = New LogiSal.LogiSalNumberBox()
        Me.GProcNw = New LogiSal.LogiSalNumberBox()
        Me.GSectOud = New LogiSal.LogiSalNumberBox()
        Me.GSectNw = New LogiSal.LogiSalNumberBox()
        Me.lblNaamInh = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmd_Vorige
        '
        Me.Cmd_Vorige.Location = New System.Drawing.Point(364, 371)
        Me.Cmd_Vorige.Name = "Cmd_Vorige"
        Me.Cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.Cmd_Vorige.TabIndex = 59
        Me.Cmd_Vorige.Text = "< Vorig&e"
        Me.Cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(263, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 58
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(465, 371)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 55
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(19, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 57
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(7, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(454, 74)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 56
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'LblNm
        '
        Me.LblNm.Location = New System.Drawing.Point(33, 138)
        Me.LblNm.Name = "LblNm"
        Me.LblNm.Size = New System.Drawing.Size(122, 14)
        Me.LblNm.TabIndex = 60
        Me.LblNm.Text = "Naam van de inhouding"
        '
        'LblOud
        '
        Me.LblOud.Location = New System.Drawing.Point(33, 178)
        Me.LblOud.Name = "LblOud"
        Me.LblOud.Size = New System.Drawing.Size(336, 14)
        Me.LblOud.TabIndex = 61
        Me.LblOud.Text = "Percentage waarmee de boekingen gemaakt zijn (oude percentage)"
        '
        'lblNw
        '
        Me.lblNw.Location = New System.Drawing.Point(33, 202)
        Me.lblNw.Name = "lblNw"
        Me.lblNw.Size = New System.Drawing.Size(408, 14)
        Me.lblNw.TabIndex = 62
        Me.lblNw.Text = "Nieuwe percentage"
        '
        'lblSectOud
        '
        Me.lblSectOud.Location = New System.Drawing.Point(33, 253)
        Me.lblSectOud.Name = "lblSectOud"
        Me.lblSectOud.Size = New System.Drawing.Size(336, 14)
        Me.lblSectOud.TabIndex = 63
        Me.lblSectOud.Text = "Sectorcode waarmee de boekingen zijn gemaakt"
        '
        'LblSectNw
        '
        Me.LblSectNw.Location = New System.Drawing.Point(33, 279)
        Me.LblSectNw.Name = "LblSectNw"
        Me.LblSectNw.Size = New System.Drawing.Size(336, 14)
        Me.LblSectNw.TabIndex = 64
        Me.LblSectNw.Text = "Sectorcode nieuw"
        '
        'GProcOud
        '
        Me.GProcOud.AantalDecimalen = 4
        Me.GProcOud.AllowMinSign = False
        Me.GProcOud.AutoFill = False
        Me.GProcOud.Currency = False
        Me.GProcOud.Location = New System.Drawing.Point(465, 175)
        Me.GProcOud.MaxLength = 10
        Me.GProcOud.Name = "GProcOud"
        Me.GProcOud.Percentage = False
        Me.GProcOud.SelectAllOnFocus = True
        Me.GProcOud.Size = New System.Drawing.Size(71, 20)
        Me.GProcOud.TabIndex = 65
        Me.GProcOud.VerplichtNegatief = False
        '
        'GProcNw
        '
        Me.GProcNw.AantalDecimalen = 4
        Me.GProcNw.AllowMinSign = False
        Me.GProcNw.AutoFill = False
        Me.GProcNw.Currency = False
        Me.GProcNw.Location = New System.Drawing.Point(465, 199)
        Me.GProcNw.MaxLength = 10
        Me.GProcNw.Name = "GProcNw"
        Me.GProcNw.Percentage = False
        Me.GProcNw.SelectAllOnFocus = True
        Me.GProcNw.Size = New System.Drawing.Size(71, 20)
        Me.GProcNw.TabIndex = 66
        Me.GProcNw.VerplichtNegatief = False
        '
        'GSectOud
        '
        Me.GSectOud.AantalDecimalen = 0
        Me.GSectOud.AllowMinSign = False
        Me.GSectOud.AutoFill = True
        Me.GSectOud.Currency = False
        Me.GSectOud.Location = New System.Drawing.Point(466, 250)
        Me.GSectOud.MaxLength = 5
        Me.GSectOud.Name = "GSectOud"
        Me.GSectOud.Percentage = False
        Me.GSectOud.SelectAllOnFocus = True
        Me.GSectOud.Size = New System.Drawing.Size(71, 20)
        Me.GSectOud.TabIndex = 67
        Me.GSectOud.VerplichtNegatief = False
        '
        'GSectNw
        '
        Me.GSectNw.AantalDecimalen = 0
        Me.GSectNw.AllowMinSign = False
        Me.GSectNw.AutoFill = True
        Me.GSectNw.Currency = False
        Me.GSectNw.Location = New System.Drawing.Point(465, 276)
        Me.GSectNw.MaxLength = 5
        Me.GSectNw.Name = "GSectNw"
        Me.GSectNw.Percentage = False
        Me.GSectNw.SelectAllOnFocus = True
        Me.GSectNw.Size = New System.Drawing.Size(71, 20)
        Me.GSectNw.TabIndex = 68
        Me.GSectNw.VerplichtNegatief = False
        '
        'lblNaamInh
        '
        Me.lblNaamInh.Location = New System.Drawing.Point(171, 138)
        Me.lblNaamInh.Name = "lblNaamInh"
        Me.lblNaamInh.Size = New System.Drawing.Size(365, 14)
        Me.lblNaamInh.TabIndex = 69
        Me.lblNaamInh.Text = "Naam van de inhouding"
        '
        'Frm3Procent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.lblNaamInh)
        Me.Controls.Add(Me.GSectNw)
        Me.Controls.Add(Me.GSectOud)
        Me.Controls.Add(Me.GProcNw)
        Me.Controls.Add(Me.GProcOud)
        Me.Controls.Add(Me.LblSectNw)
        Me.Controls.Add(Me.lblSectOud)
        Me.Controls.Add(Me.lblNw)
        Me.Controls.Add(Me.LblOud)
        Me.Controls.Add(Me.LblNm)
        Me.Controls.Add(Me.Cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm3Procent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Corrigeren geboekte premies"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblNm As System.Windows.Forms.Label
    Friend WithEvents LblOud As System.Windows.Forms.Label
    Friend WithEvents lblNw As System.Windows.Forms.Label
    Friend WithEvents lblSectOud As System.Windows.Forms.Label
    Friend WithEvents LblSectNw As System.Windows.Forms.Label
    Friend WithEvents GProcOud As LogiSal.LogiSalNumberBox
    Friend WithEvents GProcNw As LogiSal.LogiSalNumberBox
    Friend WithEvents GSectOud As LogiSal.LogiSalNumberBox
    Friend WithEvents GSectNw As LogiSal.LogiSalNumberBox
    Friend WithEvents lblNaamInh As System.Windows.Forms.Label
End Class
