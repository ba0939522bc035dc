<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_05WgKies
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_05WgKies))
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.Rdb_werkgevernaam = New System.Windows.Forms.RadioButton()
        Me.Rdb_werkgevernummer = New System.Windows.Forms.RadioButton()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.CmdGrootboek = New System.Windows.Forms.Button()
        Me.CmdAnalyse = New System.Windows.Forms.Button()
        Me.cmdHist = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSerie = New System.Windows.Forms.Button()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.Location = New System.Drawing.Point(235, 36)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 1
        Me.CmdOpen.Text = "Journaal"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(235, 181)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernaam)
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernummer)
        Me.FraWgVolg.Location = New System.Drawing.Point(33, 220)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 22
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'Rdb_werkgevernaam
        '
        Me.Rdb_werkgevernaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernaam.Location = New System.Drawing.Point(22, 37)
        Me.Rdb_werkgevernaam.Name = "Rdb_werkgevernaam"
        Me.Rdb_werkgevernaam.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernaam.TabIndex = 12
        Me.Rdb_werkgevernaam.TabStop = True
        Me.Rdb_werkgevernaam.Text = "Op naam"
        Me.Rdb_werkgevernaam.UseVisualStyleBackColor = True
        '
        'Rdb_werkgevernummer
        '
        Me.Rdb_werkgevernummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernummer.Location = New System.Drawing.Point(22, 18)
        Me.Rdb_werkgevernummer.Name = "Rdb_werkgevernummer"
        Me.Rdb_werkgevernummer.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernummer.TabIndex = 11
        Me.Rdb_werkgevernummer.TabStop = True
        Me.Rdb_werkgevernummer.Text = "Op nummer"
        Me.Rdb_werkgevernummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 61)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 20
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'CmdGrootboek
        '
        Me.CmdGrootboek.BackColor = System.Drawing.SystemColors.Control
        Me.CmdGrootboek.Location = New System.Drawing.Point(235, 123)
        Me.CmdGrootboek.Name = "CmdGrootboek"
        Me.CmdGrootboek.Size = New System.Drawing.Size(95, 23)
        Me.CmdGrootboek.TabIndex = 4
        Me.CmdGrootboek.Text = "Grootboek"
        Me.CmdGrootboek.UseVisualStyleBackColor = True
        '
        'CmdAnalyse
        '
        Me.CmdAnalyse.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAnalyse.Location = New System.Drawing.Point(235, 65)
        Me.CmdAnalyse.Name = "CmdAnalyse"
        Me.CmdAnalyse.Size = New System.Drawing.Size(95, 23)
        Me.CmdAnalyse.TabIndex = 2
        Me.CmdAnalyse.Text = "Analyse"
        Me.CmdAnalyse.UseVisualStyleBackColor = True
        '
        'cmdHist
        '
        Me.cmdHist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHist.Location = New System.Drawing.Point(235, 94)
        Me.cmdHist.Name = "cmdHist"
        Me.cmdHist.Size = New System.Drawing.Size(95, 23)
        Me.cmdHist.TabIndex = 3
        Me.cmdHist.Text = "Historie"
        Me.cmdHist.UseVisualStyleBackColor = True
        '
        'btnSerie
        '
        Me.btnSerie.Location = New System.Drawing.Point(235, 152)
        Me.btnSerie.Name = "btnSerie"
        Me.btnSerie.Size = New System.Drawing.Size(95, 23)
        Me.btnSerie.TabIndex = 23
        Me.btnSerie.Text = "Serie"
        Me.btnSerie.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 36)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 61
        '
        'Frm_05WgKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 318)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.btnSerie)
        Me.Controls.Add(Me.cmdHist)
        Me.Controls.Add(Me.CmdAnalyse)
        Me.Controls.Add(Me.CmdGrootboek)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_05WgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journaal"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents Rdb_werkgevernaam As System.Windows.Forms.RadioButton
    Friend WithEvents Rdb_werkgevernummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents CmdGrootboek As System.Windows.Forms.Button
    Friend WithEvents CmdAnalyse As System.Windows.Forms.Button
    Friend WithEvents cmdHist As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSerie As System.Windows.Forms.Button
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox

End Class
