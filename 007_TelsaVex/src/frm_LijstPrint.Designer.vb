<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LijstPrint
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
        Me.cpp_PrintPreview = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.sfd_SaveAsPdf = New System.Windows.Forms.SaveFileDialog()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Setup = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Email = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cpp_PrintPreview
        '
        Me.cpp_PrintPreview.Location = New System.Drawing.Point(10, 65)
        Me.cpp_PrintPreview.Name = "cpp_PrintPreview"
        Me.cpp_PrintPreview.Size = New System.Drawing.Size(790, 530)
        Me.cpp_PrintPreview.TabIndex = 147
        '
        'cmd_Print
        '
        Me.cmd_Print.Image = My.Resources.Resources.Printer50
        Me.cmd_Print.Location = New System.Drawing.Point(10, 12)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Print.TabIndex = 141
        '
        'cmd_Setup
        '
        Me.cmd_Setup.Image = My.Resources.Resources.Printervraag37
        Me.cmd_Setup.Location = New System.Drawing.Point(71, 12)
        Me.cmd_Setup.Name = "cmd_Setup"
        Me.cmd_Setup.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Setup.TabIndex = 142
        '
        'cmd_PDF
        '
        Me.cmd_PDF.Image = My.Resources.Resources.Pdf50
        Me.cmd_PDF.Location = New System.Drawing.Point(132, 12)
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Size = New System.Drawing.Size(55, 47)
        Me.cmd_PDF.TabIndex = 143
        '
        'cmd_Email
        '
        Me.cmd_Email.Image = My.Resources.Resources.Email50
        Me.cmd_Email.Location = New System.Drawing.Point(193, 12)
        Me.cmd_Email.Name = "cmd_Email"
        Me.cmd_Email.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Email.TabIndex = 144
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Image = My.Resources.Resources.PijlTerug50
        Me.cmd_Terug.Location = New System.Drawing.Point(254, 12)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Terug.TabIndex = 145
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Image = My.Resources.Resources.Einde50
        Me.cmd_Einde.Location = New System.Drawing.Point(315, 12)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Einde.TabIndex = 146
        '
        'frm_LijstPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 604)
        Me.Controls.Add(Me.cpp_PrintPreview)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.cmd_Setup)
        Me.Controls.Add(Me.cmd_PDF)
        Me.Controls.Add(Me.cmd_Email)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Einde)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cpp_PrintPreview As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Setup As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Email As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents sfd_SaveAsPdf As SaveFileDialog
End Class
