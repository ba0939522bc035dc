<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScript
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
        Me.lgs_Scripts = New LogiSal.LogiSalScripts()
        Me.SuspendLayout()
        '
        'lgs_Scripts
        '
        Me.lgs_Scripts.Location = New System.Drawing.Point(-2, -1)
        Me.lgs_Scripts.Name = "lgs_Scripts"
        Me.lgs_Scripts.Size = New System.Drawing.Size(765, 460)
        Me.lgs_Scripts.TabIndex = 0
        '
        'frmScript
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 479)
        Me.Controls.Add(Me.lgs_Scripts)
        Me.Name = "frmScript"
        Me.Text = "Scripts loonaangifte in serie"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lgs_Scripts As LogiSal.LogiSalScripts
End Class
