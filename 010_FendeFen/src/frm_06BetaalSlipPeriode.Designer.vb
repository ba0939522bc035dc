<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_06BetaalSlipPeriode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_06BetaalSlipPeriode))
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.rdb_TijdVak = New System.Windows.Forms.RadioButton()
        Me.rdb_ProductieTijdvak = New System.Windows.Forms.RadioButton()
        Me.pnl_Periode = New System.Windows.Forms.Panel()
        Me.lgs_PeriodeVan = New LogiSal.LogiSalNumberBox()
        Me.lbl_PeriodeTM = New System.Windows.Forms.Label()
        Me.lbl_PeriodeVan = New System.Windows.Forms.Label()
        Me.lgs_PeriodeTM = New LogiSal.LogiSalNumberBox()
        Me.pnl_Tijdvak = New System.Windows.Forms.Panel()
        Me.lgs_TijdvakTM = New LogiSal.LogiSalDateBox()
        Me.lgs_TijdVakVan = New LogiSal.LogiSalDateBox()
        Me.lbl_TijdvakTM = New System.Windows.Forms.Label()
        Me.lbl_TijdvakVan = New System.Windows.Forms.Label()
        Me.pnl_ProductieTijdvak = New System.Windows.Forms.Panel()
        Me.lgs_ProductieTijdvakTM = New LogiSal.LogiSalDateBox()
        Me.lgs_ProductieTijdvakVan = New LogiSal.LogiSalDateBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grp_Opties = New System.Windows.Forms.GroupBox()
        Me.lblSepatekst = New System.Windows.Forms.Label()
        Me.TxtSepatekst = New System.Windows.Forms.TextBox()
        Me.ChkBatch = New System.Windows.Forms.CheckBox()
        Me.chk_PrintBestandsLocatie = New System.Windows.Forms.CheckBox()
        Me.chk_SepaBestand = New System.Windows.Forms.CheckBox()
        Me.lgs_BetaalDatum = New LogiSal.LogiSalDateBox()
        Me.lbl_BetaalDatum = New System.Windows.Forms.Label()
        Me.chk_KolomMaakDatum = New System.Windows.Forms.CheckBox()
        Me.chk_GewoonLoon = New System.Windows.Forms.CheckBox()
        Me.lbl_EenAfdeling = New System.Windows.Forms.Label()
        Me.lgs_AfdelingNummer = New LogiSal.LogiSalNumberBox()
        Me.chk_TsfEnVakgFonds = New System.Windows.Forms.CheckBox()
        Me.chk_BankSparen = New System.Windows.Forms.CheckBox()
        Me.chk_TweedeRekening = New System.Windows.Forms.CheckBox()
        Me.chk_LevensLoop = New System.Windows.Forms.CheckBox()
        Me.sfd_SaveBestandAs = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.txtBoodschap = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_Periode.SuspendLayout
        Me.pnl_Tijdvak.SuspendLayout
        Me.pnl_ProductieTijdvak.SuspendLayout
        Me.grp_Opties.SuspendLayout
        Me.Panel1.SuspendLayout
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(404, 103)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 21
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = true
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(404, 161)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 23
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = true
        '
        'rdb_Periode
        '
        Me.rdb_Periode.AutoSize = true
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(27, 103)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(68, 17)
        Me.rdb_Periode.TabIndex = 0
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = true
        '
        'rdb_TijdVak
        '
        Me.rdb_TijdVak.AutoSize = true
        Me.rdb_TijdVak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.rdb_TijdVak.Location = New System.Drawing.Point(27, 184)
        Me.rdb_TijdVak.Name = "rdb_TijdVak"
        Me.rdb_TijdVak.Size = New System.Drawing.Size(67, 17)
        Me.rdb_TijdVak.TabIndex = 3
        Me.rdb_TijdVak.Text = "Tijdvak"
        Me.rdb_TijdVak.UseVisualStyleBackColor = true
        '
        'rdb_ProductieTijdvak
        '
        Me.rdb_ProductieTijdvak.AutoSize = true
        Me.rdb_ProductieTijdvak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.rdb_ProductieTijdvak.Location = New System.Drawing.Point(27, 265)
        Me.rdb_ProductieTijdvak.Name = "rdb_ProductieTijdvak"
        Me.rdb_ProductieTijdvak.Size = New System.Drawing.Size(117, 17)
        Me.rdb_ProductieTijdvak.TabIndex = 6
        Me.rdb_ProductieTijdvak.Text = "Productietijdvak"
        Me.rdb_ProductieTijdvak.UseVisualStyleBackColor = true
        '
        'pnl_Periode
        '
        Me.pnl_Periode.Controls.Add(Me.lgs_PeriodeVan)
        Me.pnl_Periode.Controls.Add(Me.lbl_PeriodeTM)
        Me.pnl_Periode.Controls.Add(Me.lbl_PeriodeVan)
        Me.pnl_Periode.Controls.Add(Me.lgs_PeriodeTM)
        Me.pnl_Periode.Location = New System.Drawing.Point(27, 126)
        Me.pnl_Periode.Name = "pnl_Periode"
        Me.pnl_Periode.Size = New System.Drawing.Size(291, 48)
        Me.pnl_Periode.TabIndex = 6
        '
        'lgs_PeriodeVan
        '
        Me.lgs_PeriodeVan.AantalDecimalen = 0
        Me.lgs_PeriodeVan.AllowMinSign = false
        Me.lgs_PeriodeVan.AutoFill = true
        Me.lgs_PeriodeVan.Currency = false
        Me.lgs_PeriodeVan.Location = New System.Drawing.Point(210, 2)
        Me.lgs_PeriodeVan.MaxLength = 2
        Me.lgs_PeriodeVan.Name = "lgs_PeriodeVan"
        Me.lgs_PeriodeVan.Percentage = false
        Me.lgs_PeriodeVan.SelectAllOnFocus = true
        Me.lgs_PeriodeVan.Size = New System.Drawing.Size(37, 20)
        Me.lgs_PeriodeVan.TabIndex = 1
        Me.lgs_PeriodeVan.Text = "1"
        Me.lgs_PeriodeVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeVan.VerplichtNegatief = false
        '
        'lbl_PeriodeTM
        '
        Me.lbl_PeriodeTM.AutoSize = true
        Me.lbl_PeriodeTM.Location = New System.Drawing.Point(18, 31)
        Me.lbl_PeriodeTM.Name = "lbl_PeriodeTM"
        Me.lbl_PeriodeTM.Size = New System.Drawing.Size(62, 13)
        Me.lbl_PeriodeTM.TabIndex = 20
        Me.lbl_PeriodeTM.Text = "Periode t/m"
        '
        'lbl_PeriodeVan
        '
        Me.lbl_PeriodeVan.AutoSize = true
        Me.lbl_PeriodeVan.Location = New System.Drawing.Point(18, 5)
        Me.lbl_PeriodeVan.Name = "lbl_PeriodeVan"
        Me.lbl_PeriodeVan.Size = New System.Drawing.Size(64, 13)
        Me.lbl_PeriodeVan.TabIndex = 19
        Me.lbl_PeriodeVan.Text = "Periode van"
        '
        'lgs_PeriodeTM
        '
        Me.lgs_PeriodeTM.AantalDecimalen = 0
        Me.lgs_PeriodeTM.AllowMinSign = false
        Me.lgs_PeriodeTM.AutoFill = true
        Me.lgs_PeriodeTM.Currency = false
        Me.lgs_PeriodeTM.Location = New System.Drawing.Point(210, 28)
        Me.lgs_PeriodeTM.MaxLength = 2
        Me.lgs_PeriodeTM.Name = "lgs_PeriodeTM"
        Me.lgs_PeriodeTM.Percentage = false
        Me.lgs_PeriodeTM.SelectAllOnFocus = true
        Me.lgs_PeriodeTM.Size = New System.Drawing.Size(37, 20)
        Me.lgs_PeriodeTM.TabIndex = 2
        Me.lgs_PeriodeTM.Text = "1"
        Me.lgs_PeriodeTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_PeriodeTM.VerplichtNegatief = false
        '
        'pnl_Tijdvak
        '
        Me.pnl_Tijdvak.Controls.Add(Me.lgs_TijdvakTM)
        Me.pnl_Tijdvak.Controls.Add(Me.lgs_TijdVakVan)
        Me.pnl_Tijdvak.Controls.Add(Me.lbl_TijdvakTM)
        Me.pnl_Tijdvak.Controls.Add(Me.lbl_TijdvakVan)
        Me.pnl_Tijdvak.Location = New System.Drawing.Point(28, 207)
        Me.pnl_Tijdvak.Name = "pnl_Tijdvak"
        Me.pnl_Tijdvak.Size = New System.Drawing.Size(291, 47)
        Me.pnl_Tijdvak.TabIndex = 7
        '
        'lgs_TijdvakTM
        '
        Me.lgs_TijdvakTM.AllowZeros = true
        Me.lgs_TijdvakTM.Location = New System.Drawing.Point(212, 27)
        Me.lgs_TijdvakTM.Mask = "00/00"
        Me.lgs_TijdvakTM.Name = "lgs_TijdvakTM"
        Me.lgs_TijdvakTM.SelectAllOnFocus = true
        Me.lgs_TijdvakTM.Size = New System.Drawing.Size(35, 20)
        Me.lgs_TijdvakTM.TabIndex = 5
        Me.lgs_TijdvakTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lgs_TijdVakVan
        '
        Me.lgs_TijdVakVan.AllowZeros = true
        Me.lgs_TijdVakVan.Location = New System.Drawing.Point(212, 1)
        Me.lgs_TijdVakVan.Mask = "00/00"
        Me.lgs_TijdVakVan.Name = "lgs_TijdVakVan"
        Me.lgs_TijdVakVan.SelectAllOnFocus = true
        Me.lgs_TijdVakVan.Size = New System.Drawing.Size(35, 20)
        Me.lgs_TijdVakVan.TabIndex = 4
        Me.lgs_TijdVakVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_TijdvakTM
        '
        Me.lbl_TijdvakTM.AutoSize = true
        Me.lbl_TijdvakTM.Location = New System.Drawing.Point(18, 30)
        Me.lbl_TijdvakTM.Name = "lbl_TijdvakTM"
        Me.lbl_TijdvakTM.Size = New System.Drawing.Size(99, 13)
        Me.lbl_TijdvakTM.TabIndex = 3
        Me.lbl_TijdvakTM.Text = "Datum t/m (dd/mm)"
        '
        'lbl_TijdvakVan
        '
        Me.lbl_TijdvakVan.AutoSize = true
        Me.lbl_TijdvakVan.Location = New System.Drawing.Point(18, 4)
        Me.lbl_TijdvakVan.Name = "lbl_TijdvakVan"
        Me.lbl_TijdvakVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvakVan.TabIndex = 2
        Me.lbl_TijdvakVan.Text = "Datum van (dd/mm)"
        '
        'pnl_ProductieTijdvak
        '
        Me.pnl_ProductieTijdvak.Controls.Add(Me.lgs_ProductieTijdvakTM)
        Me.pnl_ProductieTijdvak.Controls.Add(Me.lgs_ProductieTijdvakVan)
        Me.pnl_ProductieTijdvak.Controls.Add(Me.Label1)
        Me.pnl_ProductieTijdvak.Controls.Add(Me.Label2)
        Me.pnl_ProductieTijdvak.Location = New System.Drawing.Point(28, 288)
        Me.pnl_ProductieTijdvak.Name = "pnl_ProductieTijdvak"
        Me.pnl_ProductieTijdvak.Size = New System.Drawing.Size(291, 48)
        Me.pnl_ProductieTijdvak.TabIndex = 8
        '
        'lgs_ProductieTijdvakTM
        '
        Me.lgs_ProductieTijdvakTM.AllowZeros = true
        Me.lgs_ProductieTijdvakTM.Location = New System.Drawing.Point(182, 27)
        Me.lgs_ProductieTijdvakTM.Mask = "00/00/0000"
        Me.lgs_ProductieTijdvakTM.Name = "lgs_ProductieTijdvakTM"
        Me.lgs_ProductieTijdvakTM.SelectAllOnFocus = true
        Me.lgs_ProductieTijdvakTM.Size = New System.Drawing.Size(65, 20)
        Me.lgs_ProductieTijdvakTM.TabIndex = 8
        Me.lgs_ProductieTijdvakTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lgs_ProductieTijdvakVan
        '
        Me.lgs_ProductieTijdvakVan.AllowZeros = true
        Me.lgs_ProductieTijdvakVan.Location = New System.Drawing.Point(182, 1)
        Me.lgs_ProductieTijdvakVan.Mask = "00/00/0000"
        Me.lgs_ProductieTijdvakVan.Name = "lgs_ProductieTijdvakVan"
        Me.lgs_ProductieTijdvakVan.SelectAllOnFocus = true
        Me.lgs_ProductieTijdvakVan.Size = New System.Drawing.Size(65, 20)
        Me.lgs_ProductieTijdvakVan.TabIndex = 7
        Me.lgs_ProductieTijdvakVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(18, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Datum t/m (dd/mm/jjjj)"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(18, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Datum van (dd/mm/jjjj)"
        '
        'grp_Opties
        '
        Me.grp_Opties.Controls.Add(Me.lblSepatekst)
        Me.grp_Opties.Controls.Add(Me.TxtSepatekst)
        Me.grp_Opties.Controls.Add(Me.ChkBatch)
        Me.grp_Opties.Controls.Add(Me.chk_PrintBestandsLocatie)
        Me.grp_Opties.Controls.Add(Me.chk_SepaBestand)
        Me.grp_Opties.Controls.Add(Me.lgs_BetaalDatum)
        Me.grp_Opties.Controls.Add(Me.lbl_BetaalDatum)
        Me.grp_Opties.Controls.Add(Me.chk_KolomMaakDatum)
        Me.grp_Opties.Controls.Add(Me.chk_GewoonLoon)
        Me.grp_Opties.Controls.Add(Me.lbl_EenAfdeling)
        Me.grp_Opties.Controls.Add(Me.lgs_AfdelingNummer)
        Me.grp_Opties.Controls.Add(Me.chk_TsfEnVakgFonds)
        Me.grp_Opties.Controls.Add(Me.chk_BankSparen)
        Me.grp_Opties.Controls.Add(Me.chk_TweedeRekening)
        Me.grp_Opties.Controls.Add(Me.chk_LevensLoop)
        Me.grp_Opties.Location = New System.Drawing.Point(28, 397)
        Me.grp_Opties.Name = "grp_Opties"
        Me.grp_Opties.Size = New System.Drawing.Size(460, 301)
        Me.grp_Opties.TabIndex = 9
        Me.grp_Opties.TabStop = false
        Me.grp_Opties.Text = "Selecteer uit de volgende opties"
        '
        'lblSepatekst
        '
        Me.lblSepatekst.AutoSize = true
        Me.lblSepatekst.Enabled = false
        Me.lblSepatekst.Location = New System.Drawing.Point(21, 261)
        Me.lblSepatekst.Name = "lblSepatekst"
        Me.lblSepatekst.Size = New System.Drawing.Size(85, 13)
        Me.lblSepatekst.TabIndex = 22
        Me.lblSepatekst.Text = "Betaal-informatie"
        '
        'TxtSepatekst
        '
        Me.TxtSepatekst.Enabled = false
        Me.TxtSepatekst.Location = New System.Drawing.Point(145, 258)
        Me.TxtSepatekst.Name = "TxtSepatekst"
        Me.TxtSepatekst.Size = New System.Drawing.Size(229, 20)
        Me.TxtSepatekst.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.TxtSepatekst, "Komt op afschrift van de ontvanger. Als u het leeg laat vult LogiSal  het woord S"& _
        "alaris in. Het periodenummer wordt altijd toegevoegd.")
        '
        'ChkBatch
        '
        Me.ChkBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBatch.Checked = true
        Me.ChkBatch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBatch.Enabled = false
        Me.ChkBatch.Location = New System.Drawing.Point(19, 238)
        Me.ChkBatch.Name = "ChkBatch"
        Me.ChkBatch.Size = New System.Drawing.Size(355, 17)
        Me.ChkBatch.TabIndex = 19
        Me.ChkBatch.Text = "Op afschrift als batch"
        Me.ToolTip1.SetToolTip(Me.ChkBatch, "Als u dit uit zet worden de posten afzonderlijk teruggemeld op het bankafschrift.")
        Me.ChkBatch.UseVisualStyleBackColor = true
        '
        'chk_PrintBestandsLocatie
        '
        Me.chk_PrintBestandsLocatie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PrintBestandsLocatie.Enabled = false
        Me.chk_PrintBestandsLocatie.Location = New System.Drawing.Point(19, 173)
        Me.chk_PrintBestandsLocatie.Name = "chk_PrintBestandsLocatie"
        Me.chk_PrintBestandsLocatie.Size = New System.Drawing.Size(355, 17)
        Me.chk_PrintBestandsLocatie.TabIndex = 20
        Me.chk_PrintBestandsLocatie.Text = "Geef bestandslocatie weer op print."
        Me.chk_PrintBestandsLocatie.UseVisualStyleBackColor = true
        '
        'chk_SepaBestand
        '
        Me.chk_SepaBestand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_SepaBestand.Location = New System.Drawing.Point(19, 193)
        Me.chk_SepaBestand.Name = "chk_SepaBestand"
        Me.chk_SepaBestand.Size = New System.Drawing.Size(355, 17)
        Me.chk_SepaBestand.TabIndex = 17
        Me.chk_SepaBestand.Text = "SEPA-bestand maken"
        Me.chk_SepaBestand.UseVisualStyleBackColor = true
        '
        'lgs_BetaalDatum
        '
        Me.lgs_BetaalDatum.AllowZeros = true
        Me.lgs_BetaalDatum.Enabled = false
        Me.lgs_BetaalDatum.Location = New System.Drawing.Point(308, 212)
        Me.lgs_BetaalDatum.Mask = "00/00/0000"
        Me.lgs_BetaalDatum.Name = "lgs_BetaalDatum"
        Me.lgs_BetaalDatum.SelectAllOnFocus = true
        Me.lgs_BetaalDatum.Size = New System.Drawing.Size(66, 20)
        Me.lgs_BetaalDatum.TabIndex = 18
        Me.lgs_BetaalDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_BetaalDatum
        '
        Me.lbl_BetaalDatum.AutoSize = true
        Me.lbl_BetaalDatum.Enabled = false
        Me.lbl_BetaalDatum.Location = New System.Drawing.Point(21, 216)
        Me.lbl_BetaalDatum.Name = "lbl_BetaalDatum"
        Me.lbl_BetaalDatum.Size = New System.Drawing.Size(140, 13)
        Me.lbl_BetaalDatum.TabIndex = 8
        Me.lbl_BetaalDatum.Text = "Geef gewenste betaaldatum"
        '
        'chk_KolomMaakDatum
        '
        Me.chk_KolomMaakDatum.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_KolomMaakDatum.Location = New System.Drawing.Point(19, 153)
        Me.chk_KolomMaakDatum.Name = "chk_KolomMaakDatum"
        Me.chk_KolomMaakDatum.Size = New System.Drawing.Size(355, 17)
        Me.chk_KolomMaakDatum.TabIndex = 16
        Me.chk_KolomMaakDatum.Text = "Kolom maakdatum meeprinten"
        Me.chk_KolomMaakDatum.UseVisualStyleBackColor = true
        '
        'chk_GewoonLoon
        '
        Me.chk_GewoonLoon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_GewoonLoon.Location = New System.Drawing.Point(19, 133)
        Me.chk_GewoonLoon.Name = "chk_GewoonLoon"
        Me.chk_GewoonLoon.Size = New System.Drawing.Size(355, 17)
        Me.chk_GewoonLoon.TabIndex = 15
        Me.chk_GewoonLoon.Text = "Gewone netto lonen NIET meenemen"
        Me.chk_GewoonLoon.UseVisualStyleBackColor = true
        '
        'lbl_EenAfdeling
        '
        Me.lbl_EenAfdeling.AutoSize = true
        Me.lbl_EenAfdeling.Location = New System.Drawing.Point(21, 111)
        Me.lbl_EenAfdeling.Name = "lbl_EenAfdeling"
        Me.lbl_EenAfdeling.Size = New System.Drawing.Size(224, 13)
        Me.lbl_EenAfdeling.TabIndex = 5
        Me.lbl_EenAfdeling.Text = "Beperken tot één afdeling (0 = alle afdelingen)"
        '
        'lgs_AfdelingNummer
        '
        Me.lgs_AfdelingNummer.AantalDecimalen = 0
        Me.lgs_AfdelingNummer.AllowMinSign = false
        Me.lgs_AfdelingNummer.AutoFill = false
        Me.lgs_AfdelingNummer.Currency = false
        Me.lgs_AfdelingNummer.Location = New System.Drawing.Point(340, 108)
        Me.lgs_AfdelingNummer.MaxLength = 2
        Me.lgs_AfdelingNummer.Name = "lgs_AfdelingNummer"
        Me.lgs_AfdelingNummer.Percentage = false
        Me.lgs_AfdelingNummer.SelectAllOnFocus = true
        Me.lgs_AfdelingNummer.Size = New System.Drawing.Size(34, 20)
        Me.lgs_AfdelingNummer.TabIndex = 14
        Me.lgs_AfdelingNummer.Text = "0"
        Me.lgs_AfdelingNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_AfdelingNummer.VerplichtNegatief = false
        '
        'chk_TsfEnVakgFonds
        '
        Me.chk_TsfEnVakgFonds.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_TsfEnVakgFonds.Location = New System.Drawing.Point(19, 87)
        Me.chk_TsfEnVakgFonds.Name = "chk_TsfEnVakgFonds"
        Me.chk_TsfEnVakgFonds.Size = New System.Drawing.Size(355, 17)
        Me.chk_TsfEnVakgFonds.TabIndex = 13
        Me.chk_TsfEnVakgFonds.Text = "Bedragen voor betaling TSF en VakGFonds meenemen"
        Me.chk_TsfEnVakgFonds.UseVisualStyleBackColor = true
        '
        'chk_BankSparen
        '
        Me.chk_BankSparen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_BankSparen.Checked = true
        Me.chk_BankSparen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_BankSparen.Location = New System.Drawing.Point(19, 67)
        Me.chk_BankSparen.Name = "chk_BankSparen"
        Me.chk_BankSparen.Size = New System.Drawing.Size(355, 17)
        Me.chk_BankSparen.TabIndex = 12
        Me.chk_BankSparen.Text = "Bedragen voor banksparen meenemen"
        Me.chk_BankSparen.UseVisualStyleBackColor = true
        '
        'chk_TweedeRekening
        '
        Me.chk_TweedeRekening.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_TweedeRekening.Checked = true
        Me.chk_TweedeRekening.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TweedeRekening.Location = New System.Drawing.Point(19, 47)
        Me.chk_TweedeRekening.Name = "chk_TweedeRekening"
        Me.chk_TweedeRekening.Size = New System.Drawing.Size(355, 17)
        Me.chk_TweedeRekening.TabIndex = 11
        Me.chk_TweedeRekening.Text = "Netto voor 2e bankrekening ook meenemen"
        Me.chk_TweedeRekening.UseVisualStyleBackColor = true
        '
        'chk_LevensLoop
        '
        Me.chk_LevensLoop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LevensLoop.Checked = true
        Me.chk_LevensLoop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_LevensLoop.Location = New System.Drawing.Point(19, 27)
        Me.chk_LevensLoop.Name = "chk_LevensLoop"
        Me.chk_LevensLoop.Size = New System.Drawing.Size(355, 17)
        Me.chk_LevensLoop.TabIndex = 10
        Me.chk_LevensLoop.Text = "Netto bedragen voor levensloop ook meenemen"
        Me.chk_LevensLoop.UseVisualStyleBackColor = true
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 85)
        Me.Panel1.TabIndex = 10
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogoBoven
        Me.PictureBox1.Location = New System.Drawing.Point(404, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(95, 51)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = false
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(12, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(348, 62)
        Me.lbl_FormTitle.TabIndex = 1
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(404, 132)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 22
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = true
        '
        'txtBoodschap
        '
        Me.txtBoodschap.Location = New System.Drawing.Point(85, 352)
        Me.txtBoodschap.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.txtBoodschap.Multiline = true
        Me.txtBoodschap.Name = "txtBoodschap"
        Me.txtBoodschap.Size = New System.Drawing.Size(402, 20)
        Me.txtBoodschap.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 355)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Melding"
        '
        'frm_06BetaalSlipPeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 710)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBoodschap)
        Me.Controls.Add(Me.pnl_Periode)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grp_Opties)
        Me.Controls.Add(Me.pnl_ProductieTijdvak)
        Me.Controls.Add(Me.pnl_Tijdvak)
        Me.Controls.Add(Me.rdb_ProductieTijdvak)
        Me.Controls.Add(Me.rdb_TijdVak)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Name = "frm_06BetaalSlipPeriode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Betaalstaat"
        Me.pnl_Periode.ResumeLayout(false)
        Me.pnl_Periode.PerformLayout
        Me.pnl_Tijdvak.ResumeLayout(false)
        Me.pnl_Tijdvak.PerformLayout
        Me.pnl_ProductieTijdvak.ResumeLayout(false)
        Me.pnl_ProductieTijdvak.PerformLayout
        Me.grp_Opties.ResumeLayout(false)
        Me.grp_Opties.PerformLayout
        Me.Panel1.ResumeLayout(false)
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_TijdVak As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_ProductieTijdvak As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_Periode As System.Windows.Forms.Panel
    Friend WithEvents pnl_Tijdvak As System.Windows.Forms.Panel
    Friend WithEvents lbl_TijdvakTM As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvakVan As System.Windows.Forms.Label
    Friend WithEvents lgs_TijdvakTM As LogiSal.LogiSalDateBox
    Friend WithEvents lgs_TijdVakVan As LogiSal.LogiSalDateBox
    Friend WithEvents pnl_ProductieTijdvak As System.Windows.Forms.Panel
    Friend WithEvents lgs_ProductieTijdvakTM As LogiSal.LogiSalDateBox
    Friend WithEvents lgs_ProductieTijdvakVan As LogiSal.LogiSalDateBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grp_Opties As System.Windows.Forms.GroupBox
    Friend WithEvents chk_LevensLoop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TweedeRekening As System.Windows.Forms.CheckBox
    Friend WithEvents chk_BankSparen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TsfEnVakgFonds As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_EenAfdeling As System.Windows.Forms.Label
    Friend WithEvents lgs_AfdelingNummer As LogiSal.LogiSalNumberBox
    Friend WithEvents chk_KolomMaakDatum As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GewoonLoon As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SepaBestand As System.Windows.Forms.CheckBox
    Friend WithEvents lgs_BetaalDatum As LogiSal.LogiSalDateBox
    Friend WithEvents lbl_BetaalDatum As System.Windows.Forms.Label
    Friend WithEvents sfd_SaveBestandAs As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents chk_PrintBestandsLocatie As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents lgs_PeriodeVan As LogiSal.LogiSalNumberBox
    Friend WithEvents lbl_PeriodeTM As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeVan As System.Windows.Forms.Label
    Friend WithEvents lgs_PeriodeTM As LogiSal.LogiSalNumberBox
    Friend WithEvents txtBoodschap As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChkBatch As System.Windows.Forms.CheckBox
    Friend WithEvents lblSepatekst As System.Windows.Forms.Label
    Friend WithEvents TxtSepatekst As System.Windows.Forms.TextBox
End Class
