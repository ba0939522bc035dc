<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KiesWerkgever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KiesWerkgever))
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.chk_OntslagenMeenemen = New System.Windows.Forms.CheckBox()
        Me.grp_WerknemersPrint = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkNemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkNemerNummer = New System.Windows.Forms.RadioButton()
        Me.rtb_OpmerkingenWerkNemer = New System.Windows.Forms.RichTextBox()
        Me.rtb_OpmerkingenWerkGever = New System.Windows.Forms.RichTextBox()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_WerknemersPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_WerkGever.TabIndex = 59
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 277)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 58
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(21, 40)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(21, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 66)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(154, 199)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_Print
        '
        Me.cmd_Print.Location = New System.Drawing.Point(324, 39)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Print.TabIndex = 1
        Me.cmd_Print.Text = "&Print"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(324, 70)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 2
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'chk_OntslagenMeenemen
        '
        Me.chk_OntslagenMeenemen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_OntslagenMeenemen.Checked = True
        Me.chk_OntslagenMeenemen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_OntslagenMeenemen.Location = New System.Drawing.Point(239, 351)
        Me.chk_OntslagenMeenemen.Name = "chk_OntslagenMeenemen"
        Me.chk_OntslagenMeenemen.Size = New System.Drawing.Size(180, 17)
        Me.chk_OntslagenMeenemen.TabIndex = 60
        Me.chk_OntslagenMeenemen.Text = "Ontslagen werknemers ook"
        Me.chk_OntslagenMeenemen.UseVisualStyleBackColor = True
        '
        'grp_WerknemersPrint
        '
        Me.grp_WerknemersPrint.Controls.Add(Me.rdb_WerkNemerNaam)
        Me.grp_WerknemersPrint.Controls.Add(Me.rdb_WerkNemerNummer)
        Me.grp_WerknemersPrint.Location = New System.Drawing.Point(239, 277)
        Me.grp_WerknemersPrint.Name = "grp_WerknemersPrint"
        Me.grp_WerknemersPrint.Size = New System.Drawing.Size(180, 68)
        Me.grp_WerknemersPrint.TabIndex = 59
        Me.grp_WerknemersPrint.TabStop = False
        Me.grp_WerknemersPrint.Text = "Werknemers printvolgorde"
        '
        'rdb_WerkNemerNaam
        '
        Me.rdb_WerkNemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNaam.Location = New System.Drawing.Point(22, 39)
        Me.rdb_WerkNemerNaam.Name = "rdb_WerkNemerNaam"
        Me.rdb_WerkNemerNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkNemerNaam.TabIndex = 2
        Me.rdb_WerkNemerNaam.TabStop = True
        Me.rdb_WerkNemerNaam.Text = "Op naam"
        Me.rdb_WerkNemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkNemerNummer
        '
        Me.rdb_WerkNemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkNemerNummer.Location = New System.Drawing.Point(22, 19)
        Me.rdb_WerkNemerNummer.Name = "rdb_WerkNemerNummer"
        Me.rdb_WerkNemerNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkNemerNummer.TabIndex = 1
        Me.rdb_WerkNemerNummer.TabStop = True
        Me.rdb_WerkNemerNummer.Text = "Op nummer"
        Me.rdb_WerkNemerNummer.UseVisualStyleBackColor = True
        '
        'rtb_OpmerkingenWerkNemer
        '
        Me.rtb_OpmerkingenWerkNemer.Location = New System.Drawing.Point(207, 52)
        Me.rtb_OpmerkingenWerkNemer.Name = "rtb_OpmerkingenWerkNemer"
        Me.rtb_OpmerkingenWerkNemer.Size = New System.Drawing.Size(77, 25)
        Me.rtb_OpmerkingenWerkNemer.TabIndex = 62
        Me.rtb_OpmerkingenWerkNemer.Text = ""
        Me.rtb_OpmerkingenWerkNemer.Visible = False
        '
        'rtb_OpmerkingenWerkGever
        '
        Me.rtb_OpmerkingenWerkGever.Location = New System.Drawing.Point(228, 73)
        Me.rtb_OpmerkingenWerkGever.Name = "rtb_OpmerkingenWerkGever"
        Me.rtb_OpmerkingenWerkGever.Size = New System.Drawing.Size(72, 31)
        Me.rtb_OpmerkingenWerkGever.TabIndex = 61
        Me.rtb_OpmerkingenWerkGever.Text = ""
        Me.rtb_OpmerkingenWerkGever.Visible = False
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(154, 20)
        Me.txt_ZoekWg.TabIndex = 63
        '
        'frm_KiesWerkgever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 379)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.rtb_OpmerkingenWerkNemer)
        Me.Controls.Add(Me.rtb_OpmerkingenWerkGever)
        Me.Controls.Add(Me.grp_WerknemersPrint)
        Me.Controls.Add(Me.chk_OntslagenMeenemen)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_KiesWerkgever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notities"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_WerknemersPrint.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents chk_OntslagenMeenemen As System.Windows.Forms.CheckBox
    Friend WithEvents grp_WerknemersPrint As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkNemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkNemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents rtb_OpmerkingenWerkNemer As System.Windows.Forms.RichTextBox
    Friend WithEvents rtb_OpmerkingenWerkGever As System.Windows.Forms.RichTextBox
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
End Class
