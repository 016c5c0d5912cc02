' Declares the WinForms form's DevExpress layout, wizard, accordion and editor controls as
' WithEvents fields, along with private fields for the form's state. Because the class is Partial,
' these declarations are merged with the rest of the form's definition at compile time. Handles
' clauses bound to these controls work only while the field names and the WithEvents modifier stay
' as declared here.
Imports System.Collections.Concurrent
Imports APClasses.AP_Objects
Imports APClasses.AP_Payments
Imports APVBCentralDispersing
Imports BelteLin.AR_Processing
Imports Common_Objects
Imports ControlsLib.BMControls
Imports DataImportModule
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraWizard
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods subscribe to this control's events through Handles clauses, and
    ''' assigning a new instance to the field moves those handlers to that instance.
    ''' </summary>
    Friend WithEvents lci_Settings_GlobalMisc_FailMessage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents aceOnlinePaymentOptionsGlobal As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents wpGlobalPaymentOptions As DevExpress.XtraWizard.WizardPage
    Friend WithEvents btnPropagateProviderSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rUseUnitAddress As ControlsLib.BMRadioButton
    Friend WithEvents rUseMailingAddress As ControlsLib.BMRadioButton
    Friend WithEvents pnlProviders As DevExpress.XtraEditors.PanelControl
    Friend WithEvents layoutControlGlobalPaymentProviders As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup12 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem13 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcg_PaymentProviders_Global As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lcg_PaymentProviders_AddressSettings As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' The fields from here on hold state rather than controls. Booleans start as False and object
    ''' fields start as Nothing, so code that reads them before they are assigned sees those
    ''' defaults.
    ''' </summary>
    Private mEnableAccordion As Boolean
    ''' <summary>
    ''' The list stays Nothing until a New list is assigned, so calling Add before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private mPagesVisited As List(Of AccordionControlElement)
    Private bReadOnly As Boolean

#Region "Private Class Levels"

    Private mGlobalSettings As CaliberWebSettings

    Private mPortalFailedRegistrationMessage As String
    Private mPaymentProvidersForGlobal As List(Of CaliberWebPaymentProvider)

#End Region

    Private mCurClient As Common_Objects.Client
    Private mCurrClientSettings As CaliberWebSettings
    Private mClientListSelect As Boolean
    Private mClientGlobalCheck As Boolean
    ''' <summary>
    ''' Each entry pairs a Boolean with a String. Tuple items are read-only, so changing either
    ''' value means replacing the whole entry in the list.
    ''' </summary>
    Private mClientList As List(Of Tuple(Of Boolean, String))

    Private mHelper As CaliberWebSettingsWizardHelper
    Private mAllClientContactGroupSettings As List(Of CaliberWebCCSettings)

    Private mCurrClientContactGroupSettings As CaliberWebCCSettings

    Private mAllPaymentProviderIDs As List(Of Integer)

    ''' <summary>
    ''' Holds a reference to a tree node, not a copy, and stays Nothing until a node is assigned.
    ''' </summary>
    Private mRootDocNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    Private bIsSelectingFile As Boolean


    Private mRootLinkNode As DevExpress.XtraTreeList.Nodes.TreeListNode
End Class
