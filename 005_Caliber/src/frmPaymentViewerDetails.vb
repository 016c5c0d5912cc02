' Declares the designer-generated half of a DevExpress details form for a payment, holding its
' controls (a stub picture box, print dialog, grid columns, void, stop-payment and paging buttons)
' and its working state: bitmaps, a print document, a page list, background workers and flags. The
' constructor builds the controls through InitializeComponent, and Dispose releases the designer's
' component container before handing off to the base form.
Imports APClasses
Imports Caliber.LoggingService
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbStub As System.Windows.Forms.PictureBox
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents btnVoid As ControlsLib.DJButton
    Friend WithEvents colInvoiceNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPrevious As ControlsLib.DJButton
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents btnRight As ControlsLib.DJButton
    Friend WithEvents btnLeft As ControlsLib.DJButton
    Friend WithEvents btnVoidReissue As ControlsLib.DJButton
    Friend WithEvents lblVoid As System.Windows.Forms.Label
    Friend WithEvents btnStopPayment As ControlsLib.DJButton
    Friend WithEvents btnViewClearedCheck As ControlsLib.DJButton
    Friend WithEvents btnViewFullSize As System.Windows.Forms.Button

    Private curPayment As APClasses.Payment

    Dim mAvidPdfBytes As Byte() = Nothing
    Dim SQL As String = ""
    Private bmpCheckwCopy As Bitmap
    Private bmpCheck As Bitmap
    Private bmpStub As Bitmap
    Dim doc As New Printing.PrintDocument

    Dim res As Integer = 304
    Dim ckSet As Common_Objects.CheckSetting
    Dim bPrintCopy As Boolean = True


    Dim mTokenID As Integer = 0
    Dim bIsFirst As Boolean = True

    Public Parentdg As DataGridView
    Private mCheckPages As New ArrayList
    ''' <summary>
    ''' Paging starts at 1 when the form is created, not at 0.
    ''' </summary>
    Private curPageNumber As Integer = 1

    Private WithEvents bwViewCheck As System.ComponentModel.BackgroundWorker

    Private WithEvents bwAvidPoP As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents talbero As QUAVENO.Integration

    ''' <summary>
    ''' All three flags start False, so these behaviours stay off until code sets them.
    ''' </summary>
    Dim bNoItemFound As Boolean = False
    Dim bDemoMode As Boolean = False
    Dim bAllowStopPayment As Boolean = False

    ''' <summary>
    ''' The logger is created once per form instance and tagged with this form's type, so its
    ''' entries can be traced to this form.
    ''' </summary>
    Private ReadOnly _logger As ILogger = LogService.GetLogger(GetType(frmPaymentViewerDetails), Nothing)

    ''' <summary>
    ''' InitializeComponent must run first, because the control fields above are declared without
    ''' instances and stay Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True), and the
            ' Nothing check covers a form whose designer added no components to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
