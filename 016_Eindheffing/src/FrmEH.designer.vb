<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEH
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEH))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.LKi = New System.Windows.Forms.Label()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstEmp = New System.Windows.Forms.ListBox()
        Me.FraEmpVolg = New System.Windows.Forms.GroupBox()
        Me.txtAfd = New LogiSal.LogiSalNumberBox()
        Me.CmdSortEmp = New System.Windows.Forms.Button()
        Me.lblAfdNr = New System.Windows.Forms.Label()
        Me.OptEV1 = New System.Windows.Forms.RadioButton()
        Me.OptEV0 = New System.Windows.Forms.RadioButton()
        Me.CD1 = New System.Windows.Forms.OpenFileDialog()
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.GPeriode = New LogiSal.LogiSalNumberBox()
        Me.Lpd = New System.Windows.Forms.Label()
        Me.LPe = New System.Windows.Forms.Label()
        Me.CmdHist = New System.Windows.Forms.Button()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LstCat = New System.Windows.Forms.ListBox()
        Me.FrmTarief = New System.Windows.Forms.GroupBox()
        Me.OptTarief1 = New System.Windows.Forms.RadioButton()
        Me.OptTarief0 = New System.Windows.Forms.RadioButton()
        Me.TxtOmschr = New System.Windows.Forms.TextBox()
        Me.lblOmschr = New System.Windows.Forms.Label()
        Me.lblVraag = New System.Windows.Forms.Label()
        Me.GGrondslag = New LogiSal.LogiSalNumberBox()
        Me.DtpPerDatum = New System.Windows.Forms.DateTimePicker()
        Me.MebPerDatum = New System.Windows.Forms.MaskedTextBox()
        Me.Gboekjaar = New LogiSal.LogiSalNumberBox()
        Me.LblBoekjaar = New System.Windows.Forms.Label()
        Me.FraWgVolg.SuspendLayout()
        Me.FraEmpVolg.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmTarief.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Windows\System32\LsHelp2010.chm"
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(451, 308)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(152, 290)
        Me.LL.TabIndex = 3
        Me.LL.Visible = False
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(29, 407)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(182, 108)
        Me.List1.TabIndex = 8
        '
        'LKi
        '
        Me.LKi.AutoSize = True
        Me.LKi.Location = New System.Drawing.Point(26, 390)
        Me.LKi.Name = "LKi"
        Me.LKi.Size = New System.Drawing.Size(147, 13)
        Me.LKi.TabIndex = 6
        Me.LKi.Text = "Kies een werkgever uit de lijst"
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.OptNr1)
        Me.FraWgVolg.Controls.Add(Me.OptNr0)
        Me.FraWgVolg.Location = New System.Drawing.Point(29, 527)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 71)
        Me.FraWgVolg.TabIndex = 10
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(11, 38)
        Me.OptNr1.Name = "OptNr1"
        Me.OptNr1.Size = New System.Drawing.Size(133, 18)
        Me.OptNr1.TabIndex = 12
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
        Me.OptNr0.TabIndex = 11
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(233, 300)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Kies een werknemer uit de lijst:"
        '
        'LstEmp
        '
        Me.LstEmp.FormattingEnabled = True
        Me.LstEmp.Location = New System.Drawing.Point(236, 316)
        Me.LstEmp.Name = "LstEmp"
        Me.LstEmp.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstEmp.Size = New System.Drawing.Size(193, 186)
        Me.LstEmp.TabIndex = 9
        '
        'FraEmpVolg
        '
        Me.FraEmpVolg.Controls.Add(Me.txtAfd)
        Me.FraEmpVolg.Controls.Add(Me.CmdSortEmp)
        Me.FraEmpVolg.Controls.Add(Me.lblAfdNr)
        Me.FraEmpVolg.Controls.Add(Me.OptEV1)
        Me.FraEmpVolg.Controls.Add(Me.OptEV0)
        Me.FraEmpVolg.Location = New System.Drawing.Point(236, 508)
        Me.FraEmpVolg.Name = "FraEmpVolg"
        Me.FraEmpVolg.Size = New System.Drawing.Size(193, 91)
        Me.FraEmpVolg.TabIndex = 11
        Me.FraEmpVolg.TabStop = False
        Me.FraEmpVolg.Text = "Werknemers weergeven"
        '
        'txtAfd
        '
        Me.txtAfd.AantalDecimalen = 0
        Me.txtAfd.AllowMinSign = False
        Me.txtAfd.AutoFill = False
        Me.txtAfd.Currency = False
        Me.txtAfd.Location = New System.Drawing.Point(102, 61)
        Me.txtAfd.MaxLength = 10
        Me.txtAfd.Name = "txtAfd"
        Me.txtAfd.Percentage = False
        Me.txtAfd.SelectAllOnFocus = True
        Me.txtAfd.Size = New System.Drawing.Size(42, 20)
        Me.txtAfd.TabIndex = 16
        Me.txtAfd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAfd.VerplichtNegatief = False
        '
        'CmdSortEmp
        '
        Me.CmdSortEmp.Location = New System.Drawing.Point(160, 22)
        Me.CmdSortEmp.Name = "CmdSortEmp"
        Me.CmdSortEmp.Size = New System.Drawing.Size(22, 49)
        Me.CmdSortEmp.TabIndex = 18
        Me.CmdSortEmp.Text = "OK"
        Me.CmdSortEmp.UseVisualStyleBackColor = True
        '
        'lblAfdNr
        '
        Me.lblAfdNr.Location = New System.Drawing.Point(8, 64)
        Me.lblAfdNr.Name = "lblAfdNr"
        Me.lblAfdNr.Size = New System.Drawing.Size(73, 17)
        Me.lblAfdNr.TabIndex = 3
        Me.lblAfdNr.Text = "  Afdeling"
        '
        'OptEV1
        '
        Me.OptEV1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptEV1.Location = New System.Drawing.Point(11, 37)
        Me.OptEV1.Name = "OptEV1"
        Me.OptEV1.Size = New System.Drawing.Size(133, 18)
        Me.OptEV1.TabIndex = 14
        Me.OptEV1.TabStop = True
        Me.OptEV1.Text = "Op naam"
        Me.OptEV1.UseVisualStyleBackColor = True
        '
        'OptEV0
        '
        Me.OptEV0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptEV0.Location = New System.Drawing.Point(11, 20)
        Me.OptEV0.Name = "OptEV0"
        Me.OptEV0.Size = New System.Drawing.Size(133, 18)
        Me.OptEV0.TabIndex = 13
        Me.OptEV0.TabStop = True
        Me.OptEV0.Text = "Op nummer"
        Me.OptEV0.UseVisualStyleBackColor = True
        '
        'CD1
        '
        Me.CD1.FileName = "OpenFileDialog1"
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(508, 184)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 25)
        Me.Cmdeind.TabIndex = 39
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'CmdOpen
        '
        Me.CmdOpen.Location = New System.Drawing.Point(508, 122)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 25)
        Me.CmdOpen.TabIndex = 40
        Me.CmdOpen.Text = "&OK"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'GPeriode
        '
        Me.GPeriode.AantalDecimalen = 0
        Me.GPeriode.AllowMinSign = False
        Me.GPeriode.AutoFill = True
        Me.GPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GPeriode.Currency = False
        Me.GPeriode.Location = New System.Drawing.Point(169, 304)
        Me.GPeriode.MaxLength = 2
        Me.GPeriode.Name = "GPeriode"
        Me.GPeriode.Percentage = False
        Me.GPeriode.SelectAllOnFocus = True
        Me.GPeriode.Size = New System.Drawing.Size(40, 20)
        Me.GPeriode.TabIndex = 5
        Me.GPeriode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPeriode.VerplichtNegatief = False
        '
        'Lpd
        '
        Me.Lpd.AutoSize = True
        Me.Lpd.Location = New System.Drawing.Point(26, 333)
        Me.Lpd.Name = "Lpd"
        Me.Lpd.Size = New System.Drawing.Size(72, 13)
        Me.Lpd.TabIndex = 46
        Me.Lpd.Text = "Periodedatum"
        '
        'LPe
        '
        Me.LPe.AutoSize = True
        Me.LPe.Location = New System.Drawing.Point(26, 307)
        Me.LPe.Name = "LPe"
        Me.LPe.Size = New System.Drawing.Size(43, 13)
        Me.LPe.TabIndex = 45
        Me.LPe.Text = "Periode"
        '
        'CmdHist
        '
        Me.CmdHist.Location = New System.Drawing.Point(508, 153)
        Me.CmdHist.Name = "CmdHist"
        Me.CmdHist.Size = New System.Drawing.Size(95, 25)
        Me.CmdHist.TabIndex = 47
        Me.CmdHist.Text = "&Historie"
        Me.CmdHist.UseVisualStyleBackColor = True
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKop.Location = New System.Drawing.Point(12, 8)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(462, 74)
        Me.lblKop.TabIndex = 70
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(508, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(620, 98)
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'LstCat
        '
        Me.LstCat.FormattingEnabled = True
        Me.LstCat.Location = New System.Drawing.Point(23, 122)
        Me.LstCat.Name = "LstCat"
        Me.LstCat.Size = New System.Drawing.Size(252, 95)
        Me.LstCat.TabIndex = 0
        '
        'FrmTarief
        '
        Me.FrmTarief.Controls.Add(Me.OptTarief1)
        Me.FrmTarief.Controls.Add(Me.OptTarief0)
        Me.FrmTarief.Location = New System.Drawing.Point(287, 122)
        Me.FrmTarief.Name = "FrmTarief"
        Me.FrmTarief.Size = New System.Drawing.Size(142, 56)
        Me.FrmTarief.TabIndex = 72
        Me.FrmTarief.TabStop = False
        Me.FrmTarief.Text = "Tarief"
        '
        'OptTarief1
        '
        Me.OptTarief1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptTarief1.Location = New System.Drawing.Point(9, 34)
        Me.OptTarief1.Name = "OptTarief1"
        Me.OptTarief1.Size = New System.Drawing.Size(117, 18)
        Me.OptTarief1.TabIndex = 2
        Me.OptTarief1.TabStop = True
        Me.OptTarief1.Text = "Enkelvoudig tarief"
        Me.OptTarief1.UseVisualStyleBackColor = True
        '
        'OptTarief0
        '
        Me.OptTarief0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptTarief0.Location = New System.Drawing.Point(9, 16)
        Me.OptTarief0.Name = "OptTarief0"
        Me.OptTarief0.Size = New System.Drawing.Size(117, 18)
        Me.OptTarief0.TabIndex = 1
        Me.OptTarief0.TabStop = True
        Me.OptTarief0.Text = "Tabeltarief"
        Me.OptTarief0.UseVisualStyleBackColor = True
        '
        'TxtOmschr
        '
        Me.TxtOmschr.Location = New System.Drawing.Point(104, 227)
        Me.TxtOmschr.Name = "TxtOmschr"
        Me.TxtOmschr.Size = New System.Drawing.Size(325, 20)
        Me.TxtOmschr.TabIndex = 3
        '
        'lblOmschr
        '
        Me.lblOmschr.AutoSize = True
        Me.lblOmschr.Location = New System.Drawing.Point(20, 230)
        Me.lblOmschr.Name = "lblOmschr"
        Me.lblOmschr.Size = New System.Drawing.Size(67, 13)
        Me.lblOmschr.TabIndex = 74
        Me.lblOmschr.Text = "Omschrijving"
        '
        'lblVraag
        '
        Me.lblVraag.AutoSize = True
        Me.lblVraag.Location = New System.Drawing.Point(20, 260)
        Me.lblVraag.Name = "lblVraag"
        Me.lblVraag.Size = New System.Drawing.Size(185, 13)
        Me.lblVraag.TabIndex = 75
        Me.lblVraag.Text = "Bedrag van de grondslag per persoon"
        '
        'GGrondslag
        '
        Me.GGrondslag.AantalDecimalen = 0
        Me.GGrondslag.AllowMinSign = False
        Me.GGrondslag.AutoFill = False
        Me.GGrondslag.Currency = False
        Me.GGrondslag.Location = New System.Drawing.Point(357, 257)
        Me.GGrondslag.MaxLength = 10
        Me.GGrondslag.Name = "GGrondslag"
        Me.GGrondslag.Percentage = False
        Me.GGrondslag.SelectAllOnFocus = True
        Me.GGrondslag.Size = New System.Drawing.Size(72, 20)
        Me.GGrondslag.TabIndex = 4
        Me.GGrondslag.VerplichtNegatief = False
        '
        'DtpPerDatum
        '
        Me.DtpPerDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpPerDatum.Location = New System.Drawing.Point(145, 330)
        Me.DtpPerDatum.Name = "DtpPerDatum"
        Me.DtpPerDatum.Size = New System.Drawing.Size(18, 20)
        Me.DtpPerDatum.TabIndex = 103
        '
        'MebPerDatum
        '
        Me.MebPerDatum.Location = New System.Drawing.Point(169, 330)
        Me.MebPerDatum.Mask = "##/##"
        Me.MebPerDatum.Name = "MebPerDatum"
        Me.MebPerDatum.Size = New System.Drawing.Size(40, 20)
        Me.MebPerDatum.TabIndex = 6
        Me.MebPerDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Gboekjaar
        '
        Me.Gboekjaar.AantalDecimalen = 0
        Me.Gboekjaar.AllowMinSign = False
        Me.Gboekjaar.AutoFill = True
        Me.Gboekjaar.BackColor = System.Drawing.Color.White
        Me.Gboekjaar.Currency = False
        Me.Gboekjaar.Location = New System.Drawing.Point(169, 356)
        Me.Gboekjaar.MaxLength = 4
        Me.Gboekjaar.Name = "Gboekjaar"
        Me.Gboekjaar.Percentage = False
        Me.Gboekjaar.SelectAllOnFocus = True
        Me.Gboekjaar.Size = New System.Drawing.Size(40, 20)
        Me.Gboekjaar.TabIndex = 7
        Me.Gboekjaar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Gboekjaar.VerplichtNegatief = False
        Me.Gboekjaar.Visible = False
        '
        'LblBoekjaar
        '
        Me.LblBoekjaar.AutoSize = True
        Me.LblBoekjaar.Location = New System.Drawing.Point(26, 359)
        Me.LblBoekjaar.Name = "LblBoekjaar"
        Me.LblBoekjaar.Size = New System.Drawing.Size(49, 13)
        Me.LblBoekjaar.TabIndex = 105
        Me.LblBoekjaar.Text = "Boekjaar"
        Me.LblBoekjaar.Visible = False
        '
        'FrmEH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(619, 612)
        Me.Controls.Add(Me.LblBoekjaar)
        Me.Controls.Add(Me.Gboekjaar)
        Me.Controls.Add(Me.DtpPerDatum)
        Me.Controls.Add(Me.MebPerDatum)
        Me.Controls.Add(Me.GGrondslag)
        Me.Controls.Add(Me.lblVraag)
        Me.Controls.Add(Me.lblOmschr)
        Me.Controls.Add(Me.TxtOmschr)
        Me.Controls.Add(Me.FrmTarief)
        Me.Controls.Add(Me.LstCat)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CmdHist)
        Me.Controls.Add(Me.GPeriode)
        Me.Controls.Add(Me.Lpd)
        Me.Controls.Add(Me.LPe)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.Cmdeind)
        Me.Controls.Add(Me.FraEmpVolg)
        Me.Controls.Add(Me.LstEmp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.LKi)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.LL)
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmEH"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eindheffing "
        Me.FraWgVolg.ResumeLayout(False)
        Me.FraEmpVolg.ResumeLayout(False)
        Me.FraEmpVolg.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmTarief.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents LKi As System.Windows.Forms.Label
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstEmp As System.Windows.Forms.ListBox
    Friend WithEvents FraEmpVolg As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSortEmp As System.Windows.Forms.Button
    Friend WithEvents lblAfdNr As System.Windows.Forms.Label
    Friend WithEvents OptEV1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptEV0 As System.Windows.Forms.RadioButton
    Friend WithEvents txtAfd As LogiSal.LogiSalNumberBox
    Friend WithEvents CD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Cmdeind As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents GPeriode As LogiSal.LogiSalNumberBox
    Friend WithEvents Lpd As System.Windows.Forms.Label
    Friend WithEvents LPe As System.Windows.Forms.Label
    Friend WithEvents CmdHist As System.Windows.Forms.Button
    Friend WithEvents lblKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LstCat As System.Windows.Forms.ListBox
    Friend WithEvents FrmTarief As System.Windows.Forms.GroupBox
    Friend WithEvents OptTarief1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptTarief0 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtOmschr As System.Windows.Forms.TextBox
    Friend WithEvents lblOmschr As System.Windows.Forms.Label
    Friend WithEvents lblVraag As System.Windows.Forms.Label
    Friend WithEvents GGrondslag As LogiSal.LogiSalNumberBox
    Friend WithEvents DtpPerDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents MebPerDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Gboekjaar As LogiSal.LogiSalNumberBox
    Friend WithEvents LblBoekjaar As System.Windows.Forms.Label
End Class
