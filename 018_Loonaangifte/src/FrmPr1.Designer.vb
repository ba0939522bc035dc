<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPr1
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
        Me.Prev = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.CP = New C1.C1Preview.C1PrintDocument()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Prev
        '
        Me.Prev.Location = New System.Drawing.Point(12, 45)
        Me.Prev.Name = "Prev"
        Me.Prev.PreviewPane.Document = Me.CP
        Me.Prev.Size = New System.Drawing.Size(816, 460)
        Me.Prev.TabIndex = 0
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(12, 10)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(95, 25)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "&Print"
        '
        'cmdTerug
        '
        Me.cmdTerug.Location = New System.Drawing.Point(632, 10)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 25)
        Me.cmdTerug.TabIndex = 2
        Me.cmdTerug.Text = "&Terug"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(733, 10)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&Volgende"
        '
        'FrmPr1
        '
        Me.ClientSize = New System.Drawing.Size(840, 520)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.cmdOK)
        Me.Name = "FrmPr1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tussenprint"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents CP As C1.C1Preview.C1PrintDocument
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
End Class
