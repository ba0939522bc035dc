<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm0WgKies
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
        Me.lbl_WerkGever = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.cmdAangifte = New System.Windows.Forms.Button()
        Me.cmdJop = New System.Windows.Forms.Button()
        Me.cmdHist = New System.Windows.Forms.Button()
        Me.cmdSerie = New System.Windows.Forms.Button()
        Me.cmdCumulatief = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 40)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(250, 264)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmdAangifte
        '
        Me.cmdAangifte.Location = New System.Drawing.Point(310, 40)
        Me.cmdAangifte.Name = "cmdAangifte"
        Me.cmdAangifte.Size = New System.Drawing.Size(110, 25)
        Me.cmdAangifte.TabIndex = 1
        Me.cmdAangifte.Text = "&Loonaangifte"
        '
        'cmdJop
        '
        Me.cmdJop.Location = New System.Drawing.Point(310, 71)
        Me.cmdJop.Name = "cmdJop"
        Me.cmdJop.Size = New System.Drawing.Size(110, 25)
        Me.cmdJop.TabIndex = 2
        Me.cmdJop.Text = "&Jaarloonopgaaf"
        '
        'cmdHist
        '
        Me.cmdHist.Location = New System.Drawing.Point(310, 102)
        Me.cmdHist.Name = "cmdHist"
        Me.cmdHist.Size = New System.Drawing.Size(110, 25)
        Me.cmdHist.TabIndex = 3
        Me.cmdHist.Text = "&Historie"
        '
        'cmdSerie
        '
        Me.cmdSerie.Location = New System.Drawing.Point(310, 133)
        Me.cmdSerie.Name = "cmdSerie"
        Me.cmdSerie.Size = New System.Drawing.Size(110, 25)
        Me.cmdSerie.TabIndex = 4
        Me.cmdSerie.Text = "&Serie"
        '
        'cmdCumulatief
        '
        Me.cmdCumulatief.Location = New System.Drawing.Point(310, 164)
        Me.cmdCumulatief.Name = "cmdCumulatief"
        Me.cmdCumulatief.Size = New System.Drawing.Size(110, 25)
        Me.cmdCumulatief.TabIndex = 5
        Me.cmdCumulatief.Text = "&Cumulatief"
        '
        'cmdEinde
        '
        Me.cmdEinde.Location = New System.Drawing.Point(310, 195)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(110, 25)
        Me.cmdEinde.TabIndex = 6
        Me.cmdEinde.Text = "&Einde"
        '
        'Frm0WgKies
        '
        Me.ClientSize = New System.Drawing.Size(445, 330)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.cmdAangifte)
        Me.Controls.Add(Me.cmdJop)
        Me.Controls.Add(Me.cmdHist)
        Me.Controls.Add(Me.cmdSerie)
        Me.Controls.Add(Me.cmdCumulatief)
        Me.Controls.Add(Me.cmdEinde)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Frm0WgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonaangifte"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmdAangifte As System.Windows.Forms.Button
    Friend WithEvents cmdJop As System.Windows.Forms.Button
    Friend WithEvents cmdHist As System.Windows.Forms.Button
    Friend WithEvents cmdSerie As System.Windows.Forms.Button
    Friend WithEvents cmdCumulatief As System.Windows.Forms.Button
    Friend WithEvents cmdEinde As System.Windows.Forms.Button
End Class
