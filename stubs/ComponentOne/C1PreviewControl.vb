' Stand-in for ComponentOne's print preview control (C1.Win.C1Preview): a ToolStripContainer whose
' pane shows the pages of its C1PrintDocument as plain text, with buttons to page, zoom and print.
Imports System.ComponentModel
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    Public Enum ZoomModeEnum
        ActualSize
        PageWidth
        FitWholePage
        Custom
    End Enum

    <Flags>
    Public Enum C1PreviewActionFlags
        None = 0
    End Enum

    Public Class PreviewPrintOptions
        Public PageScaling As PageScalingEnum
    End Class

    Public Class C1PreviewPane
        Inherits TextBox
        Implements ISupportInitialize
        Public IntegrateExternalTools As Boolean
        Public ZoomMode As ZoomModeEnum
        Public ZoomSteps As Single()
        Public ReadOnly PrintOptions As New PreviewPrintOptions
        Private document_ As C1PrintDocument

        Public Sub New()
            Multiline = True
            Me.ReadOnly = True
            WordWrap = False
            Me.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Font = New Font(FontFamily.GenericMonospace, 9)
        End Sub

        Public Property Document As C1PrintDocument
            Get
                Return document_
            End Get
            Set(value As C1PrintDocument)
                If document_ IsNot Nothing Then RemoveHandler document_.Gewijzigd, AddressOf Toon
                document_ = value
                If value IsNot Nothing Then AddHandler value.Gewijzigd, AddressOf Toon
                Toon()
            End Set
        End Property

        Private Sub Toon()
            ' The pane is a read-only text box showing Tekst's monospaced page text, not drawn
            ' pages as in ComponentOne. It is refreshed on every Gewijzigd.
            Text = If(document_ Is Nothing, "", document_.Tekst)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            SelectionLength = 0
        End Sub

        Public Sub DoZoomIn()
            ' Zoom only changes the text font, by a factor of 1.25 (or 0.8 in DoZoomOut), kept
            ' between 4 and 40 points. ZoomSteps and ZoomMode are not read.
            Font = New Font(Font.FontFamily, Math.Min(40, Font.Size * 1.25F))
        End Sub

        Public Sub DoZoomOut()
            Font = New Font(Font.FontFamily, Math.Max(4, Font.Size * 0.8F))
        End Sub

        Public Sub DoScrollDown()
            ' This moves the caret 20 text lines. GoNext and GoPrev use it too, so unlike
            ' ComponentOne they do not step one page at a time.
            Naar(GetLineFromCharIndex(SelectionStart) + 20)
        End Sub

        Public Sub DoScrollUp()
            Naar(GetLineFromCharIndex(SelectionStart) - 20)
        End Sub

        Friend Sub Naar(regel As Integer)
            regel = Math.Max(0, Math.Min(regel, Lines.Length - 1))
            SelectionStart = Math.Max(0, GetFirstCharIndexFromLine(regel))
            SelectionLength = 0
            ScrollToCaret()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ThumbnailView
        Inherits Panel
        Public UseImageAsThumbnail As Boolean
    End Class

    Public Class FileToolBar
        Inherits C1PrintPreviewControl.PreviewToolBar
        Public ReadOnly Open As New ToolStripButton, Save As New ToolStripButton, PageSetup As New ToolStripButton,
                        Print As New ToolStripButton("Print"), Reflow As New ToolStripButton
        Public ToolTipFileOpen, ToolTipFileSave, ToolTipPageSetup, ToolTipPrint, ToolTipReflow As String

        Public Sub New()
            ToolStrip.Items.Add(Print)
        End Sub
    End Class

    Public Class NavigationToolBar
        Inherits C1PrintPreviewControl.PreviewToolBar
        Public ReadOnly GoFirst As New ToolStripButton("|<"), GoPrev As New ToolStripButton("<"), GoNext As New ToolStripButton(">"),
                        GoLast As New ToolStripButton(">|"), HistoryPrev As New ToolStripButton, HistoryNext As New ToolStripButton
        Public ReadOnly LblPage As New ToolStripLabel, LblOfPages As New ToolStripLabel
        Public ToolTipGoToFirstPage, ToolTipGoToLastPage, ToolTipGoToNextPage, ToolTipGoToPrevPage, ToolTipHistoryNext, ToolTipHistoryPrev, ToolTipPageNo As String

        Public Sub New()
            ToolStrip.Items.AddRange({GoFirst, GoPrev, GoNext, GoLast})
        End Sub
    End Class

    Public Class PageToolBar
        Inherits C1PrintPreviewControl.PreviewToolBar
        Public ReadOnly [Single] As New ToolStripButton, Continuous As New ToolStripButton, Facing As New ToolStripButton, FacingContinuous As New ToolStripButton
        Public ToolTipViewSinglePage, ToolTipViewContinuous, ToolTipViewFacing, ToolTipViewFacingContinuous As String
    End Class

    Public Class TextToolBar
        Inherits C1PrintPreviewControl.PreviewToolBar
        Public ReadOnly Find As New ToolStripButton, Hand As New ToolStripButton, SelectText As New ToolStripButton
        Public ToolTipFind, ToolTipToolHand, ToolTipToolTextSelect As String
    End Class

    Public Class ZoomToolBar
        Inherits C1PrintPreviewControl.PreviewToolBar
        Public ReadOnly ZoomIn As New ToolStripButton("+"), ZoomOut As New ToolStripButton("-"), ZoomTool As New ToolStripDropDownButton,
                        ZoomInTool As New ToolStripMenuItem, ZoomOutTool As New ToolStripMenuItem
        Public ToolTipZoomIn, ToolTipZoomOut, ToolTipZoomTool, ToolTipToolZoomIn, ToolTipToolZoomOut, ToolTipZoomFactor As String

        Public Sub New()
            ToolStrip.Items.AddRange({ZoomIn, ZoomOut})
        End Sub
    End Class

    Public Class PreviewToolBars
        Public ReadOnly File As New FileToolBar, Navigation As New NavigationToolBar, Page As New PageToolBar,
                        Text As New TextToolBar, Zoom As New ZoomToolBar
    End Class

    Public Class C1PrintPreviewControl
        Inherits ToolStripContainer
        Implements ISupportInitialize
        Public AvailablePreviewActions As C1PreviewActionFlags
        Public NavigationPanelVisible As Boolean
        Public ThumbnailViewCaption As String
        Public ReadOnly PreviewPane As New C1PreviewPane
        Public ReadOnly PreviewOutlineView As New TreeView
        Public ReadOnly PreviewThumbnailView As New ThumbnailView
        Public ReadOnly PreviewTextSearchPanel As New Panel
        Public ReadOnly PreviewNavigationPanel As New Panel
        Public ReadOnly PreviewStatusBar As New StatusStrip
        Public ReadOnly PreviewStatusText As New ToolStripStatusLabel
        Public ReadOnly ToolBars As New PreviewToolBars

        Public Class PreviewToolBar
            Public ReadOnly ToolStrip As New ToolStrip
        End Class

        Public Sub New()
            For Each balk As PreviewToolBar In {ToolBars.Zoom, ToolBars.Text, ToolBars.Page, ToolBars.Navigation, ToolBars.File}
                balk.ToolStrip.Dock = DockStyle.Top
                ContentPanel.Controls.Add(balk.ToolStrip)
            Next
            PreviewPane.Dock = DockStyle.Fill
            ContentPanel.Controls.Add(PreviewPane)
            PreviewPane.BringToFront()
            ' Only Print, the four page buttons and zoom in/out are placed on the toolbars and
            ' wired. The other buttons exist but are never shown and do nothing.
            AddHandler ToolBars.File.Print.Click, Sub() Document?.Print()
            AddHandler ToolBars.Navigation.GoFirst.Click, Sub() PreviewPane.Naar(0)
            AddHandler ToolBars.Navigation.GoPrev.Click, Sub() PreviewPane.DoScrollUp()
            AddHandler ToolBars.Navigation.GoNext.Click, Sub() PreviewPane.DoScrollDown()
            AddHandler ToolBars.Navigation.GoLast.Click, Sub() PreviewPane.Naar(Integer.MaxValue)
            AddHandler ToolBars.Zoom.ZoomIn.Click, Sub() PreviewPane.DoZoomIn()
            AddHandler ToolBars.Zoom.ZoomOut.Click, Sub() PreviewPane.DoZoomOut()
        End Sub

        Public Property Document As C1PrintDocument
            Get
                Return PreviewPane.Document
            End Get
            Set(value As C1PrintDocument)
                PreviewPane.Document = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
