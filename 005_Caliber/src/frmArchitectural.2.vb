' Declares the controls of an architectural form as Friend WithEvents fields, so event handlers in
' the partial class can attach through Handles clauses. The form derives from the DevExpress
' XtraForm. Its fields mix standard WinForms text box columns, labels, a menu item and a file
' dialog with DevExpress tab pages, a BarManager and its bars, buttons and dock controls. The
' Imports lets DevExpress.XtraBars types be named without the namespace, as the Bar2 declaration
' does.
Imports DevExpress.XtraBars

Partial Public Class [frmArchitectural]
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' A project grid type from ControlsLib, not the standard DataGridView; the text box columns
    ''' declared after it are plain WinForms columns.
    ''' </summary>
    Friend WithEvents dgDocs As ControlsLib.DJDataGridView
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn54 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblRequestNumber As System.Windows.Forms.Label
    Friend WithEvents txtApplicationNumber As ControlsLib.DJTextBox
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRequestType As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpArchitecturalInfoDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpActionsDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpFeesDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCheckListItemsDX As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpNotesDX As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' A StandaloneBarDockControl lets a bar dock inside a container, such as a tab page, instead
    ''' of at a form edge.
    ''' </summary>
    Friend WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tpDocumentsDX As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' In DevExpress, a BarManager owns the bars and bar items. The four BarDockControl fields
    ''' below are the top, bottom, left and right areas along the form's edges where its bars can
    ''' dock.
    ''' </summary>
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsNotesDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbViewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintNoteDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsDocumentsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsDocumentsDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbViewDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteDocDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tpLetters As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents dgLetters As ControlsLib.DJDataGridView
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReprint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' Written without the namespace, so it relies on the Imports at the top of the file; it is the
    ''' same type as Bar1 and Bar3.
    ''' </summary>
    Friend WithEvents Bar2 As Bar
    ''' <summary>
    ''' A DevExpress XtraGrid view object rather than a control; WithEvents lets handlers react to
    ''' its row and cell events.
    ''' </summary>
    Friend WithEvents gvActions As DevExpress.XtraGrid.Views.Grid.GridView

End Class
