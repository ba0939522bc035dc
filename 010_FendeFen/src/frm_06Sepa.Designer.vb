<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_06Sepa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_06Sepa))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_ExportCsv = New System.Windows.Forms.Button()
        Me.cmd_Import = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.sfd_OpslaanAls = New System.Windows.Forms.SaveFileDialog()
        Me.lst_Bestanden = New System.Windows.Forms.ListBox()
        Me.ofd_OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(711, 99)
        Me.Panel1.TabIndex = 11
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogoBoven
        Me.PictureBox1.Location = New System.Drawing.Point(594, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(95, 51)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(12, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(582, 78)
        Me.lbl_FormTitle.TabIndex = 1
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'cmd_ExportCsv
        '
        Me.cmd_ExportCsv.Location = New System.Drawing.Point(596, 130)
        Me.cmd_ExportCsv.Name = "cmd_ExportCsv"
        Me.cmd_ExportCsv.Size = New System.Drawing.Size(95, 23)
        Me.cmd_ExportCsv.TabIndex = 12
        Me.cmd_ExportCsv.Text = "Export &CSV"
        Me.cmd_ExportCsv.UseVisualStyleBackColor = True
        '
        'cmd_Import
        '
        Me.cmd_Import.Location = New System.Drawing.Point(596, 159)
        Me.cmd_Import.Name = "cmd_Import"
        Me.cmd_Import.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Import.TabIndex = 13
        Me.cmd_Import.Text = "I&mport IBAN/BIC"
        Me.cmd_Import.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(596, 217)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 14
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lst_Bestanden
        '
        Me.lst_Bestanden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Bestanden.FormattingEnabled = True
        Me.lst_Bestanden.Location = New System.Drawing.Point(17, 130)
        Me.lst_Bestanden.Name = "lst_Bestanden"
        Me.lst_Bestanden.Size = New System.Drawing.Size(398, 145)
        Me.lst_Bestanden.TabIndex = 15
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(596, 188)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 16
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'frm_06Sepa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 310)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.lst_Bestanden)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Import)
        Me.Controls.Add(Me.cmd_ExportCsv)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_06Sepa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sepa"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents cmd_ExportCsv As System.Windows.Forms.Button
    Friend WithEvents cmd_Import As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents sfd_OpslaanAls As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lst_Bestanden As System.Windows.Forms.ListBox
    Friend WithEvents ofd_OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmd_Terug As Button
End Class
