' Holds the designer-declared controls and the private state of a DevExpress user control for
' vendor records. One BarManager field sits beside five Bar fields and five standalone dock
' controls, whose names cover 1099 items, assignments, invoices, contacts and insurance. A notes
' control and a 1099 grid view are declared with them. Every control field is declared WithEvents,
' so handler methods in any file of the partial class can attach through Handles clauses. Plain
' fields after the controls keep the current vendor and Boolean flags, and six public events let
' host code react.
Imports APClasses
Imports ControlsLib
Imports AlmeVo.Enums
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports WaitThread
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DataCore
Imports CaliberDocuments
Imports System.ComponentModel
Imports CommonObjects
Imports DevExpress.XtraTab

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new view instance to it moves any Handles-bound
    ''' handlers onto that new instance.
    ''' </summary>
    Friend WithEvents gv1099 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents uNotes As ucVendorNotes
    Friend WithEvents cmnuEMPTY As ContextMenuStrip
    Friend WithEvents standalone1099 As DevExpress.XtraBars.StandaloneBarDockControl
    ''' <summary>
    ''' The four barDockControl fields below are the edge docks a BarManager places around its host
    ''' control, while standalone dock controls let bars sit inside other containers.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew1099Item As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit1099Item As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete1099Item As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents standaloneAssignments As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbAssignmentsExpandAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbAssignmentsCollapseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCopyAssignments As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPasteAssignments As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents standaloneInvoices As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' A BarEditItem draws its in-place editor from a repository item; RepositoryItemComboBox1 is
    ''' the combo-box repository item declared in this class.
    ''' </summary>
    Friend WithEvents cboInvoiceDateRange As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents tsbReloadInvoices As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintInvoiceList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbInvoices As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents standaloneContacts As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewVendorContact As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditVendorContact As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteVendorContact As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents standaloneInsurance As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewInsurance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditInsurance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteInsurance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' This follows the same pattern with a check box: the BarEditItem holds the value, and a
    ''' repository check edit renders it.
    ''' </summary>
    Friend WithEvents tsbInsuranceExempt As DevExpress.XtraBars.BarEditItem
    Friend WithEvents chkInsuranceExempt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents tsbInsuranceExemptText As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents chkCorporateAccPayee As ControlsLib.TGCheckBox

    ''' <summary>
    ''' A class-level Dim is Private in VB, so this vendor reference and the plain fields after it
    ''' are reachable only from this class's partial files. The reference stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Dim curVendor As Vendor
    Dim mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    Public Event InvoiceAdded As InvoiceAddedEventHandler '-Fired an invoice needs to be loaded

    Dim StarColor As Color

    ''' <summary>
    ''' Boolean fields start as False, so each of these flags reads as unset until code in the class
    ''' sets it.
    ''' </summary>
    Dim bDocsLoaded As Boolean
    Dim bTrackInsurance As Boolean

    Dim bNoItemFound As Boolean
    Dim bDemoMode As Boolean
    Dim bReadOnly As Boolean
    Dim bChangingState As Boolean
    Dim bPreventInfoUpdate As Boolean
    ''' <summary>
    ''' VB allows RaiseEvent only inside the declaring class, so these events and InvoiceAdded can
    ''' be fired only from this control's own code. Subscribers attach with AddHandler or Handles.
    ''' </summary>
    Public Event UpdateStatus As UpdateStatusEventHandler
    Public Event CloseForm As CloseFormEventHandler
    Public Event Cancel As CancelEventHandler
    Public Event Saved As SavedEventHandler
    Public Event Reload As ReloadEventHandler

    ''' <summary>
    ''' Like the flags above, this field starts as False.
    ''' </summary>
    Dim NoInsuranceIsExpired As Boolean

End Class
