<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSubs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSubs))
        Me.GPeriode = New LogiSal.LogiSalNumberBox()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.GSubs = New LogiSal.LogiSalNumberBox()
        Me.lblVraag = New System.Windows.Forms.Label()
        Me.lblOmschr = New System.Windows.Forms.Label()
        Me.TxtOmschr = New System.Windows.Forms.TextBox()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CmdHist = New System.Windows.Forms.Button()
        Me.Lpd = New System.Windows.Forms.Label()
        Me.LPe = New System.Windows.Forms.Label()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.LKi = New System.Windows.Forms.Label()
        Me.LstSubs = New System.Windows.Forms.ListBox()
        Me.MebPerDatum = New System.Windows.Forms.MaskedTextBox()
        Me.DtpPerDatum = New System.Windows.Forms.DateTimePicker()
        Me.FraWgVolg.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GPeriode
        '
        Me.GPeriode.AantalDecimalen = 0
        Me.GPeriode.AllowMinSign = False
        Me.GPeriode.AutoFill = True
        Me.GPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GPeriode.Currency = False
        Me.GPeriode.Location = New System.Drawing.Point(167, 216)
        Me.GPeriode.MaxLength = 2
        Me.GPeriode.Name = "GPeriode"
        Me.GPeriode.Percentage = False
        Me.GPeriode.SelectAllOnFocus = True
        Me.GPeriode.Size = New System.Drawing.Size(40, 20)
        Me.GPeriode.TabIndex = 3
        Me.GPeriode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPeriode.VerplichtNegatief = False
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.OptNr1)
        Me.FraWgVolg.Controls.Add(Me.OptNr0)
        Me.FraWgVolg.Location = New System.Drawing.Point(25, 539)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(182, 71)
        Me.FraWgVolg.TabIndex = 46
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(11, 38)
        Me.OptNr1.Name = "OptNr1"
        Me.OptNr1.Size = New System.Drawing.Size(133, 18)
        Me.OptNr1.TabIndex = 7
        Me.OptNr1.TabStop = True
        Me.OptNr1.Text = "Op naam"
        Me.OptNr1.UseVisualStyleBackColor = True
        '
        'OptNr0
        '
        Me.OptNr0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr0.Location = New System.Drawing.Point(11, 20)
        Me.OptNr0.Name = "OptNr0"
        Me.OptNr0.Size = New System.Drawing.Size(133, 18)
        Me.OptNr0.TabIndex = 6
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(25, 334)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(182, 199)
        Me.List1.TabIndex = 5
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(451, 318)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(152, 290)
        Me.LL.TabIndex = 45
        Me.LL.Visible = False
        '
        'GSubs
        '
        Me.GSubs.AantalDecimalen = 0
        Me.GSubs.AllowMinSign = True
        Me.GSubs.AutoFill = False
        Me.GSubs.Currency = False
        Me.GSubs.Location = New System.Drawing.Point(359, 156)
        Me.GSubs.MaxLength = 10
        Me.GSubs.Name = "GSubs"
        Me.GSubs.Percentage = False
        Me.GSubs.SelectAllOnFocus = True
        Me.GSubs.Size = New System.Drawing.Size(72, 20)
        Me.GSubs.TabIndex = 2
        Me.GSubs.VerplichtNegatief = False
        '
        'lblVraag
        '
        Me.lblVraag.AutoSize = True
        Me.lblVraag.Location = New System.Drawing.Point(22, 159)
        Me.lblVraag.Name = "lblVraag"
        Me.lblVraag.Size = New System.Drawing.Size(266, 13)
        Me.lblVraag.TabIndex = 88
        Me.lblVraag.Text = "Bedrag van de afdrachtvermindering (zonder minteken)"
        '
        'lblOmschr
        '
        Me.lblOmschr.AutoSize = True
        Me.lblOmschr.Location = New System.Drawing.Point(22, 129)
        Me.lblOmschr.Name = "lblOmschr"
        Me.lblOmschr.Size = New System.Drawing.Size(67, 13)
        Me.lblOmschr.TabIndex = 87
        Me.lblOmschr.Text = "Omschrijving"
        '
        'TxtOmschr
        '
        Me.TxtOmschr.Location = New System.Drawing.Point(106, 126)
        Me.TxtOmschr.Name = "TxtOmschr"
        Me.TxtOmschr.Size = New System.Drawing.Size(325, 20)
        Me.TxtOmschr.TabIndex = 1
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKop.Location = New System.Drawing.Point(12, 9)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(462, 74)
        Me.lblKop.TabIndex = 85
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(508, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 84
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(620, 98)
        Me.PictureBox1.TabIndex = 83
        Me.PictureBox1.TabStop = False
        '
        'CmdHist
        '
        Me.CmdHist.Location = New System.Drawing.Point(508, 154)
        Me.CmdHist.Name = "CmdHist"
        Me.CmdHist.Size = New System.Drawing.Size(95, 25)
        Me.CmdHist.TabIndex = 12
        Me.CmdHist.Text = "&Historie"
        Me.CmdHist.UseVisualStyleBackColor = True
        '
        'Lpd
        '
        Me.Lpd.AutoSize = True
        Me.Lpd.Location = New System.Drawing.Point(22, 245)
        Me.Lpd.Name = "Lpd"
        Me.Lpd.Size = New System.Drawing.Size(72, 13)
        Me.Lpd.TabIndex = 81
        Me.Lpd.Text = "Periodedatum"
        '
        'LPe
        '
        Me.LPe.AutoSize = True
        Me.LPe.Location = New System.Drawing.Point(22, 219)
        Me.LPe.Name = "LPe"
        Me.LPe.Size = New System.Drawing.Size(43, 13)
        Me.LPe.TabIndex = 80
        Me.LPe.Text = "Periode"
        '
        'CmdOpen
        '
        Me.CmdOpen.Location = New System.Drawing.Point(508, 123)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 25)
        Me.CmdOpen.TabIndex = 11
        Me.CmdOpen.Text = "&OK"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(508, 185)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 25)
        Me.Cmdeind.TabIndex = 13
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'LKi
        '
        Me.LKi.AutoSize = True
        Me.LKi.Location = New System.Drawing.Point(22, 318)
        Me.LKi.Name = "LKi"
        Me.LKi.Size = New System.Drawing.Size(147, 13)
        Me.LKi.TabIndex = 90
        Me.LKi.Text = "Kies een werkgever uit de lijst"
        '
        'LstSubs
        '
        Me.LstSubs.FormattingEnabled = True
        Me.LstSubs.Location = New System.Drawing.Point(228, 334)
        Me.LstSubs.Name = "LstSubs"
        Me.LstSubs.Size = New System.Drawing.Size(182, 199)
        Me.LstSubs.TabIndex = 9
        '
        'MebPerDatum
        '
        Me.MebPerDatum.Location = New System.Drawing.Point(167, 242)
        Me.MebPerDatum.Mask = "##/##"
        Me.MebPerDatum.Name = "MebPerDatum"
        Me.MebPerDatum.Size = New System.Drawing.Size(40, 20)
        Me.MebPerDatum.TabIndex = 4
        Me.MebPerDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DtpPerDatum
        '
        Me.DtpPerDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpPerDatum.Location = New System.Drawing.Point(143, 242)
        Me.DtpPerDatum.Name = "DtpPerDatum"
        Me.DtpPerDatum.Size = New System.Drawing.Size(18, 20)
        Me.DtpPerDatum.TabIndex = 101
        '
        'FrmSubs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 612)
        Me.Controls.Add(Me.DtpPerDatum)
        Me.Controls.Add(Me.MebPerDatum)
        Me.Controls.Add(Me.LstSubs)
        Me.Controls.Add(Me.LKi)
        Me.Controls.Add(Me.GSubs)
        Me.Controls.Add(Me.lblVraag)
        Me.Controls.Add(Me.lblOmschr)
        Me.Controls.Add(Me.TxtOmschr)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CmdHist)
        Me.Controls.Add(Me.Lpd)
        Me.Controls.Add(Me.LPe)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.Cmdeind)
        Me.Controls.Add(Me.GPeriode)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.LL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmSubs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Afdrachtverminderingen"
        Me.FraWgVolg.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GPeriode As LogiSal.LogiSalNumberBox
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents GSubs As LogiSal.LogiSalNumberBox
    Friend WithEvents lblVraag As System.Windows.Forms.Label
    Friend WithEvents lblOmschr As System.Windows.Forms.Label
    Friend WithEvents TxtOmschr As System.Windows.Forms.TextBox
    Friend WithEvents lblKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdHist As System.Windows.Forms.Button
    Friend WithEvents Lpd As System.Windows.Forms.Label
    Friend WithEvents LPe As System.Windows.Forms.Label
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents Cmdeind As System.Windows.Forms.Button
    Friend WithEvents LKi As System.Windows.Forms.Label
    Friend WithEvents LstSubs As System.Windows.Forms.ListBox
    Friend WithEvents MebPerDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DtpPerDatum As System.Windows.Forms.DateTimePicker
End Class
