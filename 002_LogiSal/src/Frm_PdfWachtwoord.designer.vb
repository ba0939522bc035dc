<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PdfWachtwoord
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PdfWachtwoord))
        Me.lblVraag = New System.Windows.Forms.Label()
        Me.txtWw = New System.Windows.Forms.TextBox()
        Me.chkOpslaan = New System.Windows.Forms.CheckBox()
        Me.cmd_OkKlein = New System.Windows.Forms.Button()
        Me.btnLeeg = New System.Windows.Forms.Button()
        Me.ChkNietVragen = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblVraag
        '
        Me.lblVraag.AutoSize = True
        Me.lblVraag.Location = New System.Drawing.Point(12, 57)
        Me.lblVraag.Name = "lblVraag"
        Me.lblVraag.Size = New System.Drawing.Size(310, 13)
        Me.lblVraag.TabIndex = 0
        Me.lblVraag.Text = "Geef het wachtwoord voor deze PDF (leeg is geen wachtwoord)"
        '
        'txtWw
        '
        Me.txtWw.Location = New System.Drawing.Point(354, 54)
        Me.txtWw.Name = "txtWw"
        Me.txtWw.Size = New System.Drawing.Size(176, 20)
        Me.txtWw.TabIndex = 1
        '
        'chkOpslaan
        '
        Me.chkOpslaan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOpslaan.Location = New System.Drawing.Point(354, 93)
        Me.chkOpslaan.Name = "chkOpslaan"
        Me.chkOpslaan.Size = New System.Drawing.Size(176, 18)
        Me.chkOpslaan.TabIndex = 2
        Me.chkOpslaan.Text = "Bewaren"
        Me.chkOpslaan.UseVisualStyleBackColor = True
        '
        'cmd_OkKlein
        '
        Me.cmd_OkKlein.Location = New System.Drawing.Point(556, 12)
        Me.cmd_OkKlein.Name = "cmd_OkKlein"
        Me.cmd_OkKlein.Size = New System.Drawing.Size(95, 30)
        Me.cmd_OkKlein.TabIndex = 41
        Me.cmd_OkKlein.Text = "&Ok"
        Me.cmd_OkKlein.UseVisualStyleBackColor = True
        '
        'btnLeeg
        '
        Me.btnLeeg.Location = New System.Drawing.Point(556, 48)
        Me.btnLeeg.Name = "btnLeeg"
        Me.btnLeeg.Size = New System.Drawing.Size(95, 30)
        Me.btnLeeg.TabIndex = 42
        Me.btnLeeg.Text = "&Leeg"
        Me.btnLeeg.UseVisualStyleBackColor = True
        '
        'ChkNietVragen
        '
        Me.ChkNietVragen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNietVragen.Location = New System.Drawing.Point(354, 117)
        Me.ChkNietVragen.Name = "ChkNietVragen"
        Me.ChkNietVragen.Size = New System.Drawing.Size(176, 18)
        Me.ChkNietVragen.TabIndex = 43
        Me.ChkNietVragen.Text = "Niet meer vragen"
        Me.ChkNietVragen.UseVisualStyleBackColor = True
        '
        'frm_PdfWachtwoord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 155)
        Me.Controls.Add(Me.ChkNietVragen)
        Me.Controls.Add(Me.btnLeeg)
        Me.Controls.Add(Me.cmd_OkKlein)
        Me.Controls.Add(Me.chkOpslaan)
        Me.Controls.Add(Me.txtWw)
        Me.Controls.Add(Me.lblVraag)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_PdfWachtwoord"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Werkgever-wachtwoord voor PDF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblVraag As System.Windows.Forms.Label
    Public WithEvents txtWw As System.Windows.Forms.TextBox
    Public WithEvents chkOpslaan As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_OkKlein As System.Windows.Forms.Button
    Friend WithEvents btnLeeg As System.Windows.Forms.Button
    Public WithEvents ChkNietVragen As System.Windows.Forms.CheckBox
End Class
