<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrWebLA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrWebLA))
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.cmdEmail = New System.Windows.Forms.Button()
        Me.cmdPDF = New System.Windows.Forms.Button()
        Me.cmdSetup = New System.Windows.Forms.Button()
        Me.Prev = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.CP = New C1.C1Preview.C1PrintDocument()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.CmdEinde = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.C1PdfDocument1 = New C1.C1Pdf.C1PdfDocument()
        CType(Me.Prev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Prev.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Prev.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdTerug
        '
        Me.cmdTerug.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdTerug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTerug.Image = My.Resources.Resources.PijlTerug50
        Me.cmdTerug.Location = New System.Drawing.Point(256, 12)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(55, 47)
        Me.cmdTerug.TabIndex = 4
        Me.cmdTerug.UseVisualStyleBackColor = False
        '
        'cmdEmail
        '
        Me.cmdEmail.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmail.Image = My.Resources.Resources.Email50
        Me.cmdEmail.Location = New System.Drawing.Point(195, 12)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(55, 47)
        Me.cmdEmail.TabIndex = 3
        Me.cmdEmail.UseVisualStyleBackColor = False
        '
        'cmdPDF
        '
        Me.cmdPDF.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPDF.Image = My.Resources.Resources.Pdf50
        Me.cmdPDF.Location = New System.Drawing.Point(134, 12)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.Size = New System.Drawing.Size(55, 47)
        Me.cmdPDF.TabIndex = 2
        Me.cmdPDF.UseVisualStyleBackColor = False
        '
        'cmdSetup
        '
        Me.cmdSetup.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetup.Image = My.Resources.Resources.Printervraag37
        Me.cmdSetup.Location = New System.Drawing.Point(73, 12)
        Me.cmdSetup.Name = "cmdSetup"
        Me.cmdSetup.Size = New System.Drawing.Size(55, 47)
        Me.cmdSetup.TabIndex = 1
        Me.cmdSetup.UseVisualStyleBackColor = False
        '
        'Prev
        '
        Me.Prev.Location = New System.Drawing.Point(12, 65)
        Me.Prev.Name = "Prev"
        '
        '
        '
        Me.Prev.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Prev.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.Prev.PreviewOutlineView.Name = "OutlineView"
        Me.Prev.PreviewOutlineView.Size = New System.Drawing.Size(165, 427)
        Me.Prev.PreviewOutlineView.TabIndex = 0
        '
        '
        '
        Me.Prev.PreviewPane.Document = Me.CP
        Me.Prev.PreviewPane.IntegrateExternalTools = True
        Me.Prev.PreviewPane.TabIndex = 1
        Me.Prev.PreviewPane.TabStop = True
        Me.Prev.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.ActualSize
        Me.Prev.PreviewPane.ZoomSteps = New Single() {0.05!, 0.25!, 0.5!, 0.75!, 1.0!, 1.25!, 1.5!, 2.0!, 3.0!, 4.0!, 5.0!}
        '
        '
        '
        Me.Prev.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.Prev.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.Prev.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.Prev.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.Prev.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.Prev.PreviewTextSearchPanel.TabIndex = 0
        Me.Prev.PreviewTextSearchPanel.Visible = False
        '
        '
        '
        Me.Prev.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Prev.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.Prev.PreviewThumbnailView.Name = "ThumbnailView"
        Me.Prev.PreviewThumbnailView.Size = New System.Drawing.Size(165, 270)
        Me.Prev.PreviewThumbnailView.TabIndex = 0
        Me.Prev.PreviewThumbnailView.UseImageAsThumbnail = False
        Me.Prev.Size = New System.Drawing.Size(569, 343)
        Me.Prev.TabIndex = 5
        Me.Prev.Text = "C1PrintPreviewControl1"
        Me.Prev.ToolBars.File.Open.Name = "btnFileOpen"
        Me.Prev.ToolBars.File.Open.Size = New System.Drawing.Size(16, 22)
        Me.Prev.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.Prev.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Print.Image = CType(resources.GetObject("Prev.ToolBars.File.Print.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.File.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.File.Print.Name = "btnPrint"
        Me.Prev.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Print.Tag = "C1PreviewActionEnum.Print"
        Me.Prev.ToolBars.File.Print.ToolTipText = "Print"
        Me.Prev.ToolBars.File.Reflow.Image = CType(resources.GetObject("Prev.ToolBars.File.Reflow.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.File.Reflow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.File.Reflow.Name = "btnReflow"
        Me.Prev.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Reflow.Tag = "C1PreviewActionEnum.Reflow"
        Me.Prev.ToolBars.File.Reflow.ToolTipText = "Reflow"
        Me.Prev.ToolBars.File.Save.Name = "btnFileSave"
        Me.Prev.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.ToolTipFileOpen = ""
        Me.Prev.ToolBars.File.ToolTipFileSave = ""
        Me.Prev.ToolBars.File.ToolTipPageSetup = ""
        Me.Prev.ToolBars.Navigation.GoFirst.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoFirst.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.Prev.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoFirst.Tag = "C1PreviewActionEnum.GoFirst"
        Me.Prev.ToolBars.Navigation.GoFirst.ToolTipText = "Go To First Page"
        Me.Prev.ToolBars.Navigation.GoLast.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoLast.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.Prev.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoLast.Tag = "C1PreviewActionEnum.GoLast"
        Me.Prev.ToolBars.Navigation.GoLast.ToolTipText = "Go To Last Page"
        Me.Prev.ToolBars.Navigation.GoNext.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoNext.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.Prev.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoNext.Tag = "C1PreviewActionEnum.GoNext"
        Me.Prev.ToolBars.Navigation.GoNext.ToolTipText = "Go To Next Page"
        Me.Prev.ToolBars.Navigation.GoPrev.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoPrev.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.Prev.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoPrev.Tag = "C1PreviewActionEnum.GoPrev"
        Me.Prev.ToolBars.Navigation.GoPrev.ToolTipText = "Go To Previous Page"
        Me.Prev.ToolBars.Navigation.HistoryNext.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.HistoryNext.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.HistoryNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.Prev.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(32, 22)
        Me.Prev.ToolBars.Navigation.HistoryNext.Tag = "C1PreviewActionEnum.HistoryNext"
        Me.Prev.ToolBars.Navigation.HistoryNext.ToolTipText = "Next View"
        Me.Prev.ToolBars.Navigation.HistoryPrev.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.HistoryPrev.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.HistoryPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.Prev.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(32, 22)
        Me.Prev.ToolBars.Navigation.HistoryPrev.Tag = "C1PreviewActionEnum.HistoryPrev"
        Me.Prev.ToolBars.Navigation.HistoryPrev.ToolTipText = "Previous View"
        Me.Prev.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.Prev.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(0, 22)
        Me.Prev.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.Prev.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(0, 22)
        Me.Prev.ToolBars.Navigation.ToolTipPageNo = Nothing
        Me.Prev.ToolBars.Page.Continuous.Checked = True
        Me.Prev.ToolBars.Page.Continuous.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Prev.ToolBars.Page.Continuous.Image = CType(resources.GetObject("Prev.ToolBars.Page.Continuous.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Page.Continuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.Prev.ToolBars.Page.Continuous.Size = New System.Drawing.Size(23, 20)
        Me.Prev.ToolBars.Page.Continuous.Tag = "C1PreviewActionEnum.PageContinuous"
        Me.Prev.ToolBars.Page.Continuous.ToolTipText = "Continuous View"
        Me.Prev.ToolBars.Page.Facing.Image = CType(resources.GetObject("Prev.ToolBars.Page.Facing.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Page.Facing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.Prev.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 20)
        Me.Prev.ToolBars.Page.Facing.Tag = "C1PreviewActionEnum.PageFacing"
        Me.Prev.ToolBars.Page.Facing.ToolTipText = "Pages Facing View"
        Me.Prev.ToolBars.Page.FacingContinuous.Image = CType(resources.GetObject("Prev.ToolBars.Page.FacingContinuous.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Page.FacingContinuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.Prev.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 20)
        Me.Prev.ToolBars.Page.FacingContinuous.Tag = "C1PreviewActionEnum.PageFacingContinuous"
        Me.Prev.ToolBars.Page.FacingContinuous.ToolTipText = "Pages Facing Continuous View"
        Me.Prev.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.Prev.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Page.ToolTipViewSinglePage = ""
        Me.Prev.ToolBars.Text.Find.Image = CType(resources.GetObject("Prev.ToolBars.Text.Find.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Text.Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Text.Find.Name = "btnFind"
        Me.Prev.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
        Me.Prev.ToolBars.Text.Find.ToolTipText = "Find Text"
        Me.Prev.ToolBars.Text.Hand.Checked = True
        Me.Prev.ToolBars.Text.Hand.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Prev.ToolBars.Text.Hand.Image = CType(resources.GetObject("Prev.ToolBars.Text.Hand.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Text.Hand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.Prev.ToolBars.Text.Hand.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.Hand.Tag = "C1PreviewActionEnum.HandTool"
        Me.Prev.ToolBars.Text.Hand.ToolTipText = "Hand Tool"
        Me.Prev.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.Prev.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.ToolTipToolTextSelect = ""
        Me.Prev.ToolBars.Zoom.ToolTipToolZoomIn = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipToolZoomOut = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipZoomIn = ""
        Me.Prev.ToolBars.Zoom.ToolTipZoomOut = ""
        Me.Prev.ToolBars.Zoom.ToolTipZoomTool = ""
        Me.Prev.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.Prev.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Zoom.ZoomInTool.Image = CType(resources.GetObject("Prev.ToolBars.Zoom.ZoomInTool.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Zoom.ZoomInTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.Prev.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(144, 22)
        Me.Prev.ToolBars.Zoom.ZoomInTool.Tag = "C1PreviewActionEnum.ZoomInTool"
        Me.Prev.ToolBars.Zoom.ZoomInTool.Text = "Zoom In Tool"
        Me.Prev.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.Prev.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Image = CType(resources.GetObject("Prev.ToolBars.Zoom.ZoomOutTool.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Zoom.ZoomOutTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(144, 22)
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Tag = "C1PreviewActionEnum.ZoomOutTool"
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Text = "Zoom Out Tool"
        Me.Prev.ToolBars.Zoom.ZoomTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Prev.ToolBars.Zoom.ZoomInTool, Me.Prev.ToolBars.Zoom.ZoomOutTool})
        Me.Prev.ToolBars.Zoom.ZoomTool.Name = "btnZoomTool"
        Me.Prev.ToolBars.Zoom.ZoomTool.Size = New System.Drawing.Size(16, 22)
        '
        'CP
        '
        Me.CP.DocumentInfo.Creator = "C1Reports Engine version 4.6.20102.54119"
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.DarkBlue
        Me.cmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.Image = My.Resources.Resources.Printer50
        Me.cmdPrint.Location = New System.Drawing.Point(12, 12)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(55, 47)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'CmdEinde
        '
        Me.CmdEinde.BackColor = System.Drawing.Color.DarkBlue
        Me.CmdEinde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEinde.Image = My.Resources.Resources.Einde50
        Me.CmdEinde.Location = New System.Drawing.Point(794, 12)
        Me.CmdEinde.Name = "CmdEinde"
        Me.CmdEinde.Size = New System.Drawing.Size(55, 47)
        Me.CmdEinde.TabIndex = 5
        Me.CmdEinde.UseVisualStyleBackColor = False
        Me.CmdEinde.Visible = False
        '
        'FrmPrWebLA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 574)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdPDF)
        Me.Controls.Add(Me.cmdSetup)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.CmdEinde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPrWebLA"
        Me.Text = "Gegevens Loonaangifte"
        CType(Me.Prev.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Prev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Prev.ResumeLayout(False)
        Me.Prev.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdPDF As System.Windows.Forms.Button
    Friend WithEvents cmdSetup As System.Windows.Forms.Button
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdEinde As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CP As C1.C1Preview.C1PrintDocument
    Friend WithEvents C1PdfDocument1 As C1.C1Pdf.C1PdfDocument
End Class
