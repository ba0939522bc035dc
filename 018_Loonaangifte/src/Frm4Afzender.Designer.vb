<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm4Afzender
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblContPers = New System.Windows.Forms.Label()
        Me.txtContPers = New System.Windows.Forms.TextBox()
        Me.lblTelnr = New System.Windows.Forms.Label()
        Me.txtTelnr = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblContPers
        '
        Me.lblContPers.AutoSize = True
        Me.lblContPers.Location = New System.Drawing.Point(20, 23)
        Me.lblContPers.Name = "lblContPers"
        Me.lblContPers.Text = "Contactpersoon"
        '
        'txtContPers
        '
        Me.txtContPers.Location = New System.Drawing.Point(130, 20)
        Me.txtContPers.MaxLength = 35
        Me.txtContPers.Name = "txtContPers"
        Me.txtContPers.Size = New System.Drawing.Size(220, 20)
        Me.txtContPers.TabIndex = 0
        '
        'lblTelnr
        '
        Me.lblTelnr.AutoSize = True
        Me.lblTelnr.Location = New System.Drawing.Point(20, 53)
        Me.lblTelnr.Name = "lblTelnr"
        Me.lblTelnr.Text = "Telefoon"
        '
        'txtTelnr
        '
        Me.txtTelnr.Location = New System.Drawing.Point(130, 50)
        Me.txtTelnr.MaxLength = 14
        Me.txtTelnr.Name = "txtTelnr"
        Me.txtTelnr.Size = New System.Drawing.Size(120, 20)
        Me.txtTelnr.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(255, 90)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&Volgende"
        '
        'cmdTerug
        '
        Me.cmdTerug.Location = New System.Drawing.Point(150, 90)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 25)
        Me.cmdTerug.TabIndex = 3
        Me.cmdTerug.Text = "&Terug"
        '
        'Frm4Afzender
        '
        Me.AcceptButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(375, 130)
        Me.Controls.Add(Me.lblContPers)
        Me.Controls.Add(Me.txtContPers)
        Me.Controls.Add(Me.lblTelnr)
        Me.Controls.Add(Me.txtTelnr)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdTerug)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Frm4Afzender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Afzender"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblContPers As System.Windows.Forms.Label
    Friend WithEvents txtContPers As System.Windows.Forms.TextBox
    Friend WithEvents lblTelnr As System.Windows.Forms.Label
    Friend WithEvents txtTelnr As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
End Class
