<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the controls of the wage tax return window along with its form-level state, and
    ''' releases the designer's component container when the form is disposed. The WithEvents fields
    ''' stay Nothing until the constructor has built the controls.
    ''' </summary>
    Friend WithEvents CmdEinde As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents CP As C1.C1Preview.C1PrintDocument
    Friend WithEvents cmdSetup As System.Windows.Forms.Button
    Friend WithEvents cmdPDF As System.Windows.Forms.Button
    Friend WithEvents cmdXmlBapi As Button
    Friend WithEvents cmdLis As Button
    Friend WithEvents cmdXml As Button
    Friend WithEvents cmdCentraal As Button
    Friend WithEvents cmdEmail As Button
    Friend WithEvents cmdTerug As Button
    Friend WithEvents C1PdfDocument1 As C1.C1Pdf.C1PdfDocument
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdWebLA As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btnSepa As Button

    ''' <summary>
    ''' Each form instance gets its own ReportFunctions object when the form is constructed.
    ''' </summary>
    Private ReportFunctions As New LogiSal.ReportFunctions
    ''' <summary>
    ''' Stays Nothing until a layout is assigned, so code that reads it must check for Nothing
    ''' first.
    ''' </summary>
    Private reportItems As LogiSal.ReportLayOutItems = Nothing
    Dim Lhnrtje As String
    Dim JeBentInPrintCorr As Boolean
    Dim CtrlIsIn As Boolean
    Dim IntrekkingenInAangiftetijdvak As Boolean = False
    Dim ETotTeBetalen As String
    Dim SepaBetaalDd As String

    ''' <summary>
    ''' InitializeComponent must run before any control field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so that the base form is disposed even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
