' Declares the designer-side fields of a DevExpress user control built around a TreeList. Around
' the tree sit toolbar buttons, a popup menu of sub-items, a status bar item, a file-open dialog
' and an image collection. Because every control field is declared WithEvents, event handlers
' elsewhere in the partial class can bind to them with Handles clauses. The class also holds a
' home tree node, an email reports form, an invoice entry object and a NodeChanged event, which
' other members of the class share.
Imports AP.Utils
Imports CaliberBase.Tasks.Base
Imports APApplicationLayer
Imports APClasses.CaliberClasses
Imports CaliberPrinting
Imports DevExpress.Utils.Frames
Imports APClasses.Clients
Imports APClasses.CaliberClasses.CaliberCustomFields
Imports APClasses.CaliberClasses.CaliberCustomFields.CaliberCustomFieldsSerialized
Imports APClasses.CaliberClasses.SerializedCaliberObjects
Imports BelteLin
Imports APClasses.CaliberClasses.BaseClasses
Imports CommonClasses.TimeTracking
Imports CaliberBase.Tasks
Imports CaliberBase.Tasks.Base.SerializedTask
Imports CaliberBase.Tasks.Classes
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. The container is Nothing when the designer registered no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Releases the control's own resources after its components have been disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound
    ''' handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbExpandAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbCollapseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowHideInactiveClients As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Unlike the neighbouring BarButtonItem entries, this is a BarCheckItem, so it keeps a checked
    ''' state that toggles on each click.
    ''' </summary>
    Friend WithEvents tsbShowHideHierarchicalView As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tvMain As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmuAddNewDivision As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuAddNewClient As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuAddNewCorporateClient As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuAddNewGroup As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuDelete As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuReportRunner As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' Holds the right-click commands; the cmu sub-items are the candidates for its links.
    ''' </summary>
    Friend WithEvents popMenuAll As DevExpress.XtraBars.PopupMenu
    Friend WithEvents cmuPrintAddressLabels As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuEmailAlert As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuSendLetter As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuGenerateSignInSheet As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuEnableDragDrop As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuCopyClient2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuManageReportGroups As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuRunReportGroup As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuRunAdHocReportGroup As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuPDFReportViewer As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmuAddGroup As DevExpress.XtraBars.BarSubItem
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents colDataHierarchy As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents colHiddenValue As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents cmnuEmailPreviousReports As DevExpress.XtraBars.BarButtonItem

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stays Nothing until code elsewhere in the class assigns a node.
    ''' </summary>
    Private mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    Private frmReports As EmailFormsLibrary.Forms.frmEmailReports
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

    ''' <summary>
    ''' If there are no subscribers, RaiseEvent does nothing, so raising this event needs no null
    ''' check.
    ''' </summary>
    Public Event NodeChanged As NodeChangedEventHandler

#End Region

End Class
