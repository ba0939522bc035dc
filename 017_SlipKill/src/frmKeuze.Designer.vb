<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmKeuze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKeuze))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.La2 = New System.Windows.Forms.Label()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.CmdKillAllvEen = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.LstSL = New System.Windows.Forms.ListBox()
        Me.lblList = New System.Windows.Forms.Label()
        Me.lblEmp = New System.Windows.Forms.Label()
        Me.lblWg = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdVraag = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.LblVerwWgWn = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(576, 106)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(456, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 90)
        Me.PictureBox2.TabIndex = 71
        Me.PictureBox2.TabStop = False
        '
        'La2
        '
        Me.La2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.La2.Location = New System.Drawing.Point(12, 9)
        Me.La2.Name = "La2"
        Me.La2.Size = New System.Drawing.Size(377, 55)
        Me.La2.TabIndex = 72
        Me.La2.Text = "Zie formload"
        '
        'cmdEinde
        '
        Me.cmdEinde.Location = New System.Drawing.Point(456, 280)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(95, 23)
        Me.cmdEinde.TabIndex = 95
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'CmdKillAllvEen
        '
        Me.CmdKillAllvEen.Location = New System.Drawing.Point(456, 151)
        Me.CmdKillAllvEen.Name = "CmdKillAllvEen"
        Me.CmdKillAllvEen.Size = New System.Drawing.Size(95, 36)
        Me.CmdKillAllvEen.TabIndex = 94
        Me.CmdKillAllvEen.Text = "&Alle boekingen verwijderen"
        Me.CmdKillAllvEen.UseVisualStyleBackColor = True
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(456, 122)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(95, 23)
        Me.cmdDel.TabIndex = 93
        Me.cmdDel.Text = "&Verwijderen"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'LstSL
        '
        Me.LstSL.FormattingEnabled = True
        Me.LstSL.Location = New System.Drawing.Point(32, 207)
        Me.LstSL.Name = "LstSL"
        Me.LstSL.Size = New System.Drawing.Size(375, 238)
        Me.LstSL.TabIndex = 91
        '
        'lblList
        '
        Me.lblList.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblList.Location = New System.Drawing.Point(32, 183)
        Me.lblList.Name = "lblList"
        Me.lblList.Size = New System.Drawing.Size(375, 21)
        Me.lblList.TabIndex = 90
        Me.lblList.Text = "Label3"
        '
        'lblEmp
        '
        Me.lblEmp.AutoSize = True
        Me.lblEmp.Location = New System.Drawing.Point(152, 150)
        Me.lblEmp.Name = "lblEmp"
        Me.lblEmp.Size = New System.Drawing.Size(39, 13)
        Me.lblEmp.TabIndex = 89
        Me.lblEmp.Text = "Label3"
        '
        'lblWg
        '
        Me.lblWg.AutoSize = True
        Me.lblWg.Location = New System.Drawing.Point(152, 125)
        Me.lblWg.Name = "lblWg"
        Me.lblWg.Size = New System.Drawing.Size(39, 13)
        Me.lblWg.TabIndex = 88
        Me.lblWg.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 150)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Werknemer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(62, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Werkgever"
        '
        'cmdVraag
        '
        Me.cmdVraag.Location = New System.Drawing.Point(456, 193)
        Me.cmdVraag.Name = "cmdVraag"
        Me.cmdVraag.Size = New System.Drawing.Size(95, 52)
        Me.cmdVraag.TabIndex = 96
        Me.cmdVraag.Text = "&Zeker weten vraag niet meer stellen"
        Me.cmdVraag.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.Location = New System.Drawing.Point(456, 251)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 97
        Me.cmdTerug.Text = "&Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'LblVerwWgWn
        '
        Me.LblVerwWgWn.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LblVerwWgWn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVerwWgWn.Location = New System.Drawing.Point(12, 81)
        Me.LblVerwWgWn.Name = "LblVerwWgWn"
        Me.LblVerwWgWn.Size = New System.Drawing.Size(464, 16)
        Me.LblVerwWgWn.TabIndex = 98
        '
        'FrmKeuze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 468)
        Me.Controls.Add(Me.LblVerwWgWn)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.cmdVraag)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.CmdKillAllvEen)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.LstSL)
        Me.Controls.Add(Me.lblList)
        Me.Controls.Add(Me.lblEmp)
        Me.Controls.Add(Me.lblWg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.La2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmKeuze"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verwijderen slips"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents La2 As System.Windows.Forms.Label
    Friend WithEvents cmdEinde As System.Windows.Forms.Button
    Friend WithEvents CmdKillAllvEen As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents LstSL As System.Windows.Forms.ListBox
    Friend WithEvents lblList As System.Windows.Forms.Label
    Friend WithEvents lblEmp As System.Windows.Forms.Label
    Friend WithEvents lblWg As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdVraag As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
    Friend WithEvents LblVerwWgWn As System.Windows.Forms.Label
End Class
