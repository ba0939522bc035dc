<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CheckList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CheckList))
        Me.cpp_PrintChecklist = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Email = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Setup = New System.Windows.Forms.Button()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.sfd_SaveAsPdf = New System.Windows.Forms.SaveFileDialog()
        CType(Me.cpp_PrintChecklist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cpp_PrintChecklist.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cpp_PrintChecklist.SuspendLayout()
        Me.SuspendLayout()
        '
        'cpp_PrintChecklist
        '
        Me.cpp_PrintChecklist.Location = New System.Drawing.Point(10, 66)
        Me.cpp_PrintChecklist.Name = "cpp_PrintChecklist"
        '
        '
        '
        Me.cpp_PrintChecklist.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpp_PrintChecklist.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.cpp_PrintChecklist.PreviewOutlineView.Name = "OutlineView"
        Me.cpp_PrintChecklist.PreviewOutlineView.Size = New System.Drawing.Size(165, 427)
        Me.cpp_PrintChecklist.PreviewOutlineView.TabIndex = 0
        Me.cpp_PrintChecklist.PreviewPane.IntegrateExternalTools = True
        Me.cpp_PrintChecklist.PreviewPane.TabIndex = 0
        Me.cpp_PrintChecklist.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.FitWholePage
        Me.cpp_PrintChecklist.PreviewPane.ZoomSteps = New Single() {0.05!, 0.25!, 0.5!, 0.75!, 1.0!, 1.25!, 1.5!, 2.0!, 3.0!, 4.0!, 5.0!}
        '
        '
        '
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.TabIndex = 0
        Me.cpp_PrintChecklist.PreviewTextSearchPanel.Visible = False
        '
        '
        '
        Me.cpp_PrintChecklist.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpp_PrintChecklist.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.cpp_PrintChecklist.PreviewThumbnailView.Name = "ThumbnailView"
        Me.cpp_PrintChecklist.PreviewThumbnailView.Size = New System.Drawing.Size(165, 427)
        Me.cpp_PrintChecklist.PreviewThumbnailView.TabIndex = 0
        Me.cpp_PrintChecklist.PreviewThumbnailView.UseImageAsThumbnail = False
        Me.cpp_PrintChecklist.Size = New System.Drawing.Size(730, 500)
        Me.cpp_PrintChecklist.TabIndex = 6
        Me.cpp_PrintChecklist.Text = "Print Checklist"
        '
        'cpp_PrintChecklist.ToolBars
        '
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.File.Open.Name = "btnFileOpen"
        Me.cpp_PrintChecklist.ToolBars.File.Open.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintChecklist.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.cpp_PrintChecklist.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.File.Print.Name = "btnPrint"
        Me.cpp_PrintChecklist.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.File.Reflow.Name = "btnReflow"
        Me.cpp_PrintChecklist.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.File.Save.Name = "btnFileSave"
        Me.cpp_PrintChecklist.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.File.ToolTipFileOpen = ""
        Me.cpp_PrintChecklist.ToolBars.File.ToolTipFileSave = ""
        Me.cpp_PrintChecklist.ToolBars.File.ToolTipPageSetup = ""
        Me.cpp_PrintChecklist.ToolBars.File.ToolTipPrint = ""
        Me.cpp_PrintChecklist.ToolBars.File.ToolTipReflow = ""
        '
        'cpp_PrintChecklist.ToolBars.Navigation
        '
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.cpp_PrintChecklist.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.cpp_PrintChecklist.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.cpp_PrintChecklist.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.cpp_PrintChecklist.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(0, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.cpp_PrintChecklist.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(0, 22)
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipGoToFirstPage = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipGoToLastPage = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipGoToNextPage = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipGoToPrevPage = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipHistoryNext = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipHistoryPrev = ""
        Me.cpp_PrintChecklist.ToolBars.Navigation.ToolTipPageNo = Nothing
        '
        'cpp_PrintChecklist.ToolBars.Page
        '
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.cpp_PrintChecklist.ToolBars.Page.Continuous.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.cpp_PrintChecklist.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.cpp_PrintChecklist.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.cpp_PrintChecklist.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Page.ToolTipViewContinuous = ""
        Me.cpp_PrintChecklist.ToolBars.Page.ToolTipViewFacing = ""
        Me.cpp_PrintChecklist.ToolBars.Page.ToolTipViewFacingContinuous = ""
        Me.cpp_PrintChecklist.ToolBars.Page.ToolTipViewSinglePage = ""
        '
        'cpp_PrintChecklist.ToolBars.Text
        '
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Text.Find.Name = "btnFind"
        Me.cpp_PrintChecklist.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.cpp_PrintChecklist.ToolBars.Text.Hand.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.cpp_PrintChecklist.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintChecklist.ToolBars.Text.ToolTipFind = ""
        Me.cpp_PrintChecklist.ToolBars.Text.ToolTipToolHand = ""
        Me.cpp_PrintChecklist.ToolBars.Text.ToolTipToolTextSelect = ""
        '
        'cpp_PrintChecklist.ToolBars.Zoom
        '
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipToolZoomIn = Nothing
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipToolZoomOut = Nothing
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipZoomIn = ""
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipZoomOut = ""
        Me.cpp_PrintChecklist.ToolBars.Zoom.ToolTipZoomTool = ""
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 22)
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(67, 22)
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 22)
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(67, 22)
        '
        '
        '
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomInTool, Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomOutTool})
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomTool.Name = "btnZoomTool"
        Me.cpp_PrintChecklist.ToolBars.Zoom.ZoomTool.Size = New System.Drawing.Size(16, 22)
        '
        'cmd_Einde
        '
        Me.cmd_Einde.BackColor = System.Drawing.Color.White
        Me.cmd_Einde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Einde.Location = New System.Drawing.Point(315, 12)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "X"
        Me.cmd_Einde.UseVisualStyleBackColor = False
        '
        'cmd_Terug
        '
        Me.cmd_Terug.BackColor = System.Drawing.Color.White
        Me.cmd_Terug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Terug.Image = My.Resources.Resources.PijlTerug2
        Me.cmd_Terug.Location = New System.Drawing.Point(254, 12)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Terug.TabIndex = 4
        Me.cmd_Terug.UseVisualStyleBackColor = False
        '
        'cmd_Email
        '
        Me.cmd_Email.BackColor = System.Drawing.Color.White
        Me.cmd_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Email.Image = CType(resources.GetObject("cmd_Email.Image"), System.Drawing.Image)
        Me.cmd_Email.Location = New System.Drawing.Point(193, 12)
        Me.cmd_Email.Name = "cmd_Email"
        Me.cmd_Email.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Email.TabIndex = 3
        Me.cmd_Email.UseVisualStyleBackColor = False
        '
        'cmd_PDF
        '
        Me.cmd_PDF.BackColor = System.Drawing.Color.White
        Me.cmd_PDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_PDF.Image = CType(resources.GetObject("cmd_PDF.Image"), System.Drawing.Image)
        Me.cmd_PDF.Location = New System.Drawing.Point(132, 12)
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Size = New System.Drawing.Size(55, 47)
        Me.cmd_PDF.TabIndex = 2
        Me.cmd_PDF.UseVisualStyleBackColor = False
        '
        'cmd_Setup
        '
        Me.cmd_Setup.BackColor = System.Drawing.Color.White
        Me.cmd_Setup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Setup.Image = CType(resources.GetObject("cmd_Setup.Image"), System.Drawing.Image)
        Me.cmd_Setup.Location = New System.Drawing.Point(71, 12)
        Me.cmd_Setup.Name = "cmd_Setup"
        Me.cmd_Setup.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Setup.TabIndex = 1
        Me.cmd_Setup.UseVisualStyleBackColor = False
        '
        'cmd_Print
        '
        Me.cmd_Print.BackColor = System.Drawing.Color.White
        Me.cmd_Print.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Print.Image = CType(resources.GetObject("cmd_Print.Image"), System.Drawing.Image)
        Me.cmd_Print.Location = New System.Drawing.Point(10, 12)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Print.TabIndex = 0
        Me.cmd_Print.UseVisualStyleBackColor = False
        '
        'frm_CheckList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(927, 613)
        Me.Controls.Add(Me.cpp_PrintChecklist)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Email)
        Me.Controls.Add(Me.cmd_PDF)
        Me.Controls.Add(Me.cmd_Setup)
        Me.Controls.Add(Me.cmd_Print)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_CheckList"
        Me.Text = "Checklist algemeen"
        CType(Me.cpp_PrintChecklist.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cpp_PrintChecklist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cpp_PrintChecklist.ResumeLayout(False)
        Me.cpp_PrintChecklist.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cpp_PrintChecklist As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Email As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Setup As System.Windows.Forms.Button
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents sfd_SaveAsPdf As System.Windows.Forms.SaveFileDialog

End Class
